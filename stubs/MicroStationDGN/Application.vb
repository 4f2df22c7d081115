' Stand-in for the MicroStation automation library (MicroStationDGN): MicroStation is a CAD host
' program that is not to be had here. This plain stand-in runs inside the calling program, keeps the
' active settings and the open design file, and writes what the key-ins place into that file as one
' readable text record per element (see CadInputQueue.vb).

''' <summary>
''' The CAD session: one open design file at most, the active settings and the input queue.
''' </summary>
Public Class Application
    Private MsDesignFile As DesignFile
    Private MsSettings As New Settings
    Private MsQueue As CadInputQueue
    Private MsExpressions As New Dictionary(Of String, Object)

    Public Sub New()
        MsQueue = New CadInputQueue(Me)
    End Sub

    Public ReadOnly Property HasActiveDesignFile() As Boolean
        Get
            Return MsDesignFile IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property ActiveDesignFile() As DesignFile
        Get
            Return MsDesignFile
        End Get
    End Property

    Public ReadOnly Property ActiveSettings() As Settings
        Get
            Return MsSettings
        End Get
    End Property

    Public ReadOnly Property CadInputQueue() As CadInputQueue
        Get
            Return MsQueue
        End Get
    End Property

    ''' <summary>
    ''' The stand-in runs in the calling program, so that is the process of the session.
    ''' </summary>
    Public ReadOnly Property ProcessID() As Integer
        Get
            Return Process.GetCurrentProcess().Id
        End Get
    End Property

    ''' <summary>
    ''' Closes the design file that is open and makes the named file the active one. The file must
    ''' exist; FullName keeps the path as given.
    ''' </summary>
    Public Sub OpenDesignFile(ByVal FileName As String)
        If HasActiveDesignFile Then MsDesignFile.Close()
        If Not IO.File.Exists(FileName) Then
            Throw New IO.FileNotFoundException("Design file not found", FileName)
        End If
        MsDesignFile = New DesignFile(Me, FileName)
    End Sub

    Public Sub Quit()
        If HasActiveDesignFile Then MsDesignFile.Close()
    End Sub

    ''' <summary>
    ''' Sets a value of the session (such as "smrtlineInfo.cwArcs") that the commands read.
    ''' </summary>
    Public Sub SetCExpressionValue(ByVal Expression As String, ByVal Value As Object)
        MsExpressions(Expression) = Value
    End Sub

    Friend Function GetCExpressionValue(ByVal Expression As String) As Integer
        If MsExpressions.ContainsKey(Expression) Then Return CInt(MsExpressions(Expression))
        Return 0
    End Function

    Friend Sub DesignFileClosed(ByVal file As DesignFile)
        If file Is MsDesignFile Then MsDesignFile = Nothing
    End Sub
End Class
