' Keeps descriptive module metadata and loads the current build number and version from a
' comma-separated text file in the web application's root. AddBuildNumber appends one record per
' line to that file, and SetModuleDetails creates and seeds the file when it is missing or empty,
' then parses the last record into BuildNumber and ModuleVersion. Both methods resolve the path
' through Server.MapPath, so they need an active HttpContext.
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web.HttpApplication
Imports System.Web.SessionState
Imports System.Data.SqlClient

Public Class HighriseVersionInfo
    Private _Title As String
    ''' <summary>
    ''' Gets or sets the Title.
    ''' </summary>
    Public Property Title() As String
        Get
            Return _Title
        End Get

        Set(ByVal value As String)
            _Title = value
        End Set
    End Property
    Private _ModuleName As String
    ''' <summary>
    ''' Gets or sets the ModuleName.
    ''' </summary>
    Public Property ModuleName() As String
        Get
            Return _ModuleName
        End Get

        Set(ByVal value As String)
            _ModuleName = value
        End Set
    End Property
    Private _Description As String
    ''' <summary>
    ''' Gets or sets the Description.
    ''' </summary>
    Public Property Description() As String
        Get
            Return _Description
        End Get

        Set(ByVal value As String)
            _Description = value
        End Set
    End Property
    Private _Company As String
    ''' <summary>
    ''' Gets or sets the Company.
    ''' </summary>
    Public Property Company() As String
        Get
            Return _Company
        End Get

        Set(ByVal value As String)
            _Company = value
        End Set
    End Property
    Private _CopyRight As String
    ''' <summary>
    ''' Gets or sets the CopyRight.
    ''' </summary>
    Public Property CopyRight() As String
        Get
            Return _CopyRight
        End Get

        Set(ByVal value As String)
            _CopyRight = value
        End Set
    End Property
    Private _ModuleVersion As String
    ''' <summary>
    ''' Gets or sets the ModuleVersion.
    ''' </summary>
    Public Property ModuleVersion() As String
        Get
            Return _ModuleVersion
        End Get

        Set(ByVal value As String)
            _ModuleVersion = value
        End Set
    End Property
    Private _BuildNumber As String
    ''' <summary>
    ''' Gets or sets the BuildNumber.
    ''' </summary>
    Public Property BuildNumber() As String
        Get
            Return _BuildNumber
        End Get

        Set(ByVal value As String)
            _BuildNumber = value
        End Set
    End Property

    Private AdmintoolConn As SqlConnection
    ''' <summary>
    ''' Initializes a new instance of the <see cref="HighriseVersionInfo" /> class.
    ''' </summary>
    Public Sub New()
    End Sub

    Const ModuleNumber As Integer = 4
    ''' <summary>
    ''' Sets the module details.
    ''' </summary>
    Private Sub SetModuleDetails()
        Dim ReadIntSettings As System.IO.StreamReader = Nothing
        Dim FileDataInternal As String
        Dim BuildSplits() As String
        Dim AllVersionSplits() As String
        Dim ModuleVersionSplits() As String
        Dim AllBuildSplits() As String
        Dim CurPrevBuildSplits() As String
        Dim CurBuildSplits() As String
        Dim PrevBuildSplits() As String
        Dim BuildNumberLine As String
        Dim intSettingsFile As FileStream = Nothing
        ' HttpContext.Current is Nothing outside a request, so this path lookup only works while a
        ' request is being handled.
        Dim BuildKeyValue As String = System.Web.HttpContext.Current.Server.MapPath("~\VersionInfo.txt")
        If Not System.IO.File.Exists(BuildKeyValue) Then
            ' File.Create returns an open stream, which is disposed right away so that AppendText
            ' in AddBuildNumber can open the same file.
            intSettingsFile = System.IO.File.Create(BuildKeyValue)
            intSettingsFile.Dispose()
            ' The seed record has the form CURR:1;PREV:0;EXE:15.0.2;Date:<timestamp>, and ends
            ' with a comma so the split below can find it as a complete record.
            AddBuildNumber(String.Concat("CURR:1;PREV:0;EXE:15.0.2;Date:", Now.ToString("dd/MM/yyyy hh:mm tt"), ","))
        End If
        ReadIntSettings = System.IO.File.OpenText(BuildKeyValue)
        FileDataInternal = ReadIntSettings.ReadToEnd()

        ' An existing but empty file is seeded the same way. The reader is disposed first so the
        ' append can open the file, and the file is then read again.
        If FileDataInternal.Length = 0 Then
            ReadIntSettings.Dispose()
            AddBuildNumber(String.Concat("CURR:1;PREV:0;EXE:15.0.2;Date:", Now.ToString("dd/MM/yyyy hh:mm tt"), ","))
            ReadIntSettings = System.IO.File.OpenText(BuildKeyValue)
            FileDataInternal = ReadIntSettings.ReadToEnd()
        End If
        ' Each record ends with a comma and is followed by a newline, so the piece after the last
        ' comma holds only that newline. For example, "rec1,\r\nrec2,\r\n" splits into three
        ' pieces, and index 3 - 2 = 1 gives "\r\nrec2", the latest record.
        AllVersionSplits = FileDataInternal.Split(",")
        Dim AllVerLenght = AllVersionSplits.Length
        BuildNumberLine = AllVersionSplits(AllVerLenght - 2)
        AllBuildSplits = BuildNumberLine.Split(";")
        ' The fields are read by position: the first is CURR, which gives BuildNumber, and the
        ' third is EXE, which gives ModuleVersion. With "CURR:1", element 1 after the split on ":"
        ' is "1".
        CurPrevBuildSplits = AllBuildSplits(0).Split(":")
        BuildSplits = AllBuildSplits(1).Split(":")
        ModuleVersionSplits = AllBuildSplits(2).Split(":")
        BuildNumber = CurPrevBuildSplits(1)
        ModuleVersion = ModuleVersionSplits(1)

        ' These fixed values replace anything set earlier through the properties.
        Me.Title = "Highrise Contracting"
        Me.Description = ""
        Me.Company = "Northwind Systems Co."
        Me.CopyRight = ""
        Me.ModuleName = "Contracting"


        ReadIntSettings.Dispose()
    End Sub

    ''' <summary>
    ''' Writes Input as its own line. Callers must end the record with a comma, or SetModuleDetails
    ''' will not treat it as the latest record.
    ''' </summary>
    Public Sub AddBuildNumber(ByVal Input As String)
        'configurable Build number directory
        Dim BuildKeyValue As String = System.Web.HttpContext.Current.Server.MapPath("~\VersionInfo.txt")

        'use of stream writer class to read + write in doc
        Dim sw As StreamWriter = File.AppendText(BuildKeyValue)
        'Loads inner text to text document

        sw.WriteLine(Input)
        'close stream writer object
        sw.Close()
        Dim str As String
        Dim sr As StreamReader = File.OpenText(BuildKeyValue)

        str = sr.ReadToEnd()

        sr.Close()
        sw.Dispose()
        sr.Dispose()
    End Sub


End Class
