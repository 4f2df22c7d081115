' Stand-in for MicroStationDGN's design file (see Application.vb). The file is text: a line that
' starts with "#" is a comment, "LEVEL name=..." names a level, and every other line is an element
' written by CadInputQueue.

''' <summary>
''' The design file that is open. Its levels are read from its LEVEL records when it opens.
''' </summary>
Public Class DesignFile
    Private MsApp As Application
    Private MsFullName As String
    Private MsLevels As New Levels
    Private MsLineStyles As New LineStyles
    Private MsFonts As New Fonts

    Friend Sub New(ByVal app As Application, ByVal FileName As String)
        MsApp = app
        MsFullName = FileName
        For Each record As String In IO.File.ReadAllLines(FileName)
            If record.StartsWith("LEVEL ") Then
                MsLevels.Add(New Level(Records.ReadText(record, "name")))
            End If
        Next
    End Sub

    Public ReadOnly Property FullName() As String
        Get
            Return MsFullName
        End Get
    End Property

    Public ReadOnly Property Levels() As Levels
        Get
            Return MsLevels
        End Get
    End Property

    Public ReadOnly Property LineStyles() As LineStyles
        Get
            Return MsLineStyles
        End Get
    End Property

    Public ReadOnly Property Fonts() As Fonts
        Get
            Return MsFonts
        End Get
    End Property

    ''' <summary>
    ''' Adds a level and writes its record. A name that is already a level throws.
    ''' </summary>
    Public Function AddNewLevel(ByVal LevelName As String) As Level
        If MsLevels.Find(LevelName) IsNot Nothing Then
            Throw New ArgumentException("Level already exists: " & LevelName)
        End If
        Dim newLevel As New Level(LevelName)
        MsLevels.Add(newLevel)
        WriteRecord("LEVEL name=" & Records.Quote(LevelName))
        Return newLevel
    End Function

    Public Sub Close()
        MsApp.DesignFileClosed(Me)
    End Sub

    Friend Sub WriteRecord(ByVal record As String)
        IO.File.AppendAllText(MsFullName, record & Environment.NewLine)
    End Sub
End Class

Public Class Level
    Private MsName As String

    Friend Sub New(ByVal LevelName As String)
        MsName = LevelName
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return MsName
        End Get
    End Property
End Class

Public Class Levels
    Private MsList As New List(Of Level)

    Friend Sub Add(ByVal item As Level)
        MsList.Add(item)
    End Sub

    ''' <summary>
    ''' The level of that name, or Nothing.
    ''' </summary>
    Public Function Find(ByVal Name As String) As Level
        For Each item As Level In MsList
            If item.Name = Name Then Return item
        Next
        Return Nothing
    End Function
End Class

Public Class LineStyle
    Private MsName As String

    Friend Sub New(ByVal StyleName As String)
        MsName = StyleName
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return MsName
        End Get
    End Property
End Class

''' <summary>
''' The line styles a design file always has: the standard ones named "0" to "7".
''' </summary>
Public Class LineStyles
    Public Function Find(ByVal Name As String) As LineStyle
        Dim number As Integer
        If Integer.TryParse(Name, number) AndAlso number >= 0 AndAlso number <= 7 Then
            Return New LineStyle(number.ToString())
        End If
        Return Nothing
    End Function
End Class

Public Enum MsdFontType
    msdFontTypeWindowsTrueType
End Enum

Public Class Font
    Private MsName As String

    Friend Sub New(ByVal FontName As String)
        MsName = FontName
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return MsName
        End Get
    End Property
End Class

''' <summary>
''' There is no font table here: every font asked for is taken by its name.
''' </summary>
Public Class Fonts
    Public Function Find(ByVal FontType As MsdFontType, ByVal Name As String) As Font
        Return New Font(Name)
    End Function
End Class
