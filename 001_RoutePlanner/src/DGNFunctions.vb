' Finds a MicroStation install through the registry and prepares the active DGN file before
' elements are drawn. CheckMicrostationInstall hands back the workspace path through its ByRef
' argument and reports whether that folder exists. The MSpoint overloads turn route points and 3D
' points into DGN points. The UpdateDGNsettings overloads make a named level active, then set
' color, line weight, line style and text style, so they must run before the elements that should
' pick up these settings are added.
Imports MicroStationDGN
Imports jaktools
Imports Microsoft.Win32

Module DGNFunctions

#Region "Find microstation"

    'Check for microstation install
    Public Function CheckMicrostationInstall(ByRef WorkSpacePath As String) As Boolean
        ' On 64-bit Windows the install is looked up in the 32-bit registry view under
        ' Wow6432Node; the 32-bit branch reads the plain Software key and otherwise does the same
        ' steps.
        If System.Environment.Is64BitOperatingSystem Then 'Win64
            'Get msWorkspacePath
            Dim BentleyKey As RegistryKey
            BentleyKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Wow6432Node\\Bentley\\Microstation")
            If Not BentleyKey Is Nothing Then
                Dim ExeCAD As String
                For Each ExeCAD In BentleyKey.GetSubKeyNames
                    ' Every subkey starting with "{" overwrites WorkSpacePath, so with several
                    ' installs the last one enumerated wins; if none match, WorkSpacePath keeps
                    ' whatever the caller passed in.
                    If ExeCAD.StartsWith("{") Then 'Find ModuleID under Bentley\Microstation
                        Dim _keyExeCAD As RegistryKey
                        _keyExeCAD = Registry.LocalMachine.OpenSubKey((("SOFTWARE\\Wow6432Node\\Bentley\\Microstation\\" & ExeCAD)))
                        WorkSpacePath = CStr(_keyExeCAD.GetValue("WorkspacePath"))
                        _keyExeCAD.Close()
                    End If
                Next
                BentleyKey.Close()

                ' Directory.Exists gives False for Nothing or an empty path, so a missing
                ' WorkspacePath value makes the check fail rather than throw.
                If IO.Directory.Exists(WorkSpacePath) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else  'Win32
            'Get msWorkspacePath
            Dim BentleyKey As RegistryKey
            BentleyKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Bentley\\Microstation")
            If Not BentleyKey Is Nothing Then
                Dim ExeCAD As String
                For Each ExeCAD In BentleyKey.GetSubKeyNames
                    If ExeCAD.StartsWith("{") Then 'Find ModuleID under Bentley\Microstation
                        Dim _keyExeCAD As RegistryKey
                        _keyExeCAD = Registry.LocalMachine.OpenSubKey((("SOFTWARE\\Bentley\\Microstation\\" & ExeCAD)))
                        WorkSpacePath = CStr(_keyExeCAD.GetValue("WorkspacePath"))
                        _keyExeCAD.Close()
                    End If
                Next
                BentleyKey.Close()

                If IO.Directory.Exists(WorkSpacePath) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        End If
    End Function

#End Region

#Region "MSposition functions"

    Public Function MSpoint(ByVal point As RoutePointInfo) As MicroStationDGN.Point3d
        Dim msPt As New MicroStationDGN.Point3d
        msPt.X = point.X
        msPt.Y = point.Y
        ' Route points carry only X and Y, so Z is fixed at 0 and the route lies flat; the
        ' jaktools overload keeps its Z.
        msPt.Z = 0
        Return msPt
    End Function

    Public Function MSpoint(ByVal point As jaktools.Point3D) As MicroStationDGN.Point3d
        Dim msPt As New MicroStationDGN.Point3d
        msPt.X = point.X
        msPt.Y = point.Y
        msPt.Z = point.Z
        Return msPt
    End Function

#End Region

    'Update DGN file settings
    Public Function UpdateDGNsettings(ByRef dgn As MicroStationDGN.Application, ByVal properties As KPprop, ByVal levelName As String) As Boolean

        'Check if has level
        Try
            'create level
            Dim aLevel As MicroStationDGN.Level
            ' AddNewLevel throws when the level already exists; the Catch ignores that, and
            ' Finally looks the level up by name either way, so a new or existing level becomes
            ' active.
            aLevel = dgn.ActiveDesignFile.AddNewLevel(levelName)
        Catch ex As Exception
            ''Handle if level already exist
        Finally
            Dim aLevel = dgn.ActiveDesignFile.Levels.Find(levelName)
            dgn.ActiveSettings.Level = aLevel
        End Try
        'Set properties
        dgn.ActiveSettings.Color = properties.Color
        dgn.ActiveSettings.LineWeight = 0
        dgn.ActiveSettings.LineStyle = dgn.ActiveDesignFile.LineStyles.Find("0")

        'Set text style and size
        dgn.ActiveSettings.TextStyle.Color = properties.Color
        dgn.ActiveSettings.TextStyle.Font = dgn.ActiveDesignFile.Fonts.Find(MicroStationDGN.MsdFontType.msdFontTypeWindowsTrueType, properties.FontName)
        dgn.ActiveSettings.TextStyle.Height = properties.FontSize
        ' Width is set equal to height, so characters are sized by FontSize in both directions.
        dgn.ActiveSettings.TextStyle.Width = properties.FontSize
        ' Center-center justification places the text's middle on the insertion point.
        dgn.ActiveSettings.TextStyle.Justification = MsdTextJustification.msdTextJustificationCenterCenter

        Return True
    End Function

    'Update DGN file settings
    Public Function UpdateDGNsettings(ByRef dgn As MicroStationDGN.Application, ByVal properties As RTEprop, ByVal levelName As String) As Boolean

        'Check if has level
        Try
            'create level
            Dim aLevel As MicroStationDGN.Level
            aLevel = dgn.ActiveDesignFile.AddNewLevel(levelName)
        Catch ex As Exception
            ''Handle if level already exist
        Finally
            Dim aLevel = dgn.ActiveDesignFile.Levels.Find(levelName)
            dgn.ActiveSettings.Level = aLevel
        End Try

        'Set properties
        If levelName = "Route" Then
            dgn.ActiveSettings.Color = properties.RteColor
        Else
            dgn.ActiveSettings.Color = properties.TPColor
        End If

        dgn.ActiveSettings.LineWeight = 0
        dgn.ActiveSettings.LineStyle = dgn.ActiveDesignFile.LineStyles.Find("0")

        'Set text style and size
        dgn.ActiveSettings.TextStyle.Color = properties.TPColor
        dgn.ActiveSettings.TextStyle.Font = dgn.ActiveDesignFile.Fonts.Find(MicroStationDGN.MsdFontType.msdFontTypeWindowsTrueType, properties.FontName)
        dgn.ActiveSettings.TextStyle.Height = properties.FontSize
        dgn.ActiveSettings.TextStyle.Width = properties.FontSize
        ' Left-center justification starts labels at their insertion point, unlike the centered
        ' text of the KPprop overload; node justification is set too so multi-line text matches.
        dgn.ActiveSettings.TextStyle.Justification = MsdTextJustification.msdTextJustificationLeftCenter
        dgn.ActiveSettings.TextStyle.NodeJustification = MsdTextJustification.msdTextJustificationLeftCenter

        ' Always returns True; a failure while finding or applying a setting throws instead of
        ' returning False.
        Return True
    End Function

End Module
