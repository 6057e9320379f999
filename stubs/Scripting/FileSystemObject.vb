' Replacement for the Windows Script Host FileSystemObject (ProgId Scripting.FileSystemObject),
' which CreateObject reaches by its ProgId. It does the file work with System.IO; only the members
' that the program calls (late-bound) are here.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.Scripting

    <ProgId("Scripting.FileSystemObject"), ComVisible(True)>
    Public Class FileSystemObject

        Public Function FileExists(ByVal FileSpec As String) As Boolean
            Return File.Exists(FileSpec)
        End Function

        Public Function FolderExists(ByVal FolderSpec As String) As Boolean
            Return Directory.Exists(FolderSpec)
        End Function

        ''' <summary>Copies one file; an existing target is replaced only when OverWriteFiles is set.</summary>
        Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
            If Directory.Exists(Destination) Then Destination = Path.Combine(Destination, Path.GetFileName(Source))
            ' Wildcards in Source are not expanded here, because File.Copy takes one literal path;
            ' the script object's CopyFile copies every matching file.
            File.Copy(Source, Destination, OverWriteFiles)
        End Sub

        Public Sub MoveFile(ByVal Source As String, ByVal Destination As String)
            File.Move(Source, Destination)
        End Sub

        ''' <summary>Force also deletes a read-only file.</summary>
        Public Sub DeleteFile(ByVal FileSpec As String, Optional ByVal Force As Boolean = False)
            If Force AndAlso File.Exists(FileSpec) Then File.SetAttributes(FileSpec, FileAttributes.Normal)
            ' A missing file raises no error here, because File.Delete ignores it; the script
            ' object's DeleteFile raises File not found.
            File.Delete(FileSpec)
        End Sub

        Public Function CreateFolder(ByVal Path As String) As Folder
            If Directory.Exists(Path) Then Throw New IOException("File already exists")
            Return New Folder(Directory.CreateDirectory(Path))
        End Function

        Public Sub DeleteFolder(ByVal FolderSpec As String, Optional ByVal Force As Boolean = False)
            ' Force is ignored and read-only attributes are never cleared, unlike the script
            ' object, which deletes read-only contents when Force is True.
            Directory.Delete(FolderSpec, True)
        End Sub

        Public Function GetFolder(ByVal FolderPath As String) As Folder
            If Not Directory.Exists(FolderPath) Then Throw New DirectoryNotFoundException(FolderPath)
            Return New Folder(New DirectoryInfo(FolderPath))
        End Function

        Public Function GetFile(ByVal FilePath As String) As ScriptFile
            If Not File.Exists(FilePath) Then Throw New FileNotFoundException(FilePath)
            Return New ScriptFile(New FileInfo(FilePath))
        End Function

        Public Function GetExtensionName(ByVal Path As String) As String
            Return IO.Path.GetExtension(Path).TrimStart("."c)
        End Function

        ''' <summary>The file's version as "a.b.c.d", or "" for a file without one.</summary>
        Public Function GetFileVersion(ByVal FileName As String) As String
            Dim lobjInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(FileName)
            If lobjInfo.FileVersion Is Nothing Then Return ""
            Return String.Format("{0}.{1}.{2}.{3}", lobjInfo.FileMajorPart, lobjInfo.FileMinorPart, lobjInfo.FileBuildPart, lobjInfo.FilePrivatePart)
        End Function

        ''' <summary>Unicode writes UTF-16, as the original does; otherwise ASCII.</summary>
        Public Function CreateTextFile(ByVal FileName As String, Optional ByVal Overwrite As Boolean = True, Optional ByVal Unicode As Boolean = False) As TextStream
            ' Overwrite defaults to True here, so leaving the argument out replaces an existing
            ' file; the script object's CreateTextFile defaults to False and then fails.
            If Not Overwrite AndAlso File.Exists(FileName) Then Throw New IOException("File already exists")
            Return New TextStream(New StreamWriter(FileName, False, If(Unicode, System.Text.Encoding.Unicode, System.Text.Encoding.ASCII)))
        End Function

    End Class

    Public Class Folder
        Private ReadOnly mobjInfo As DirectoryInfo

        Friend Sub New(ByVal pobjInfo As DirectoryInfo)
            mobjInfo = pobjInfo
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mobjInfo.Name
            End Get
        End Property

        Public ReadOnly Property Path() As String
            Get
                Return mobjInfo.FullName
            End Get
        End Property

        Public ReadOnly Property Files() As List(Of ScriptFile)
            Get
                Return mobjInfo.GetFiles().Select(Function(f) New ScriptFile(f)).ToList()
            End Get
        End Property
    End Class

    ''' <summary>A file (the File object of the original); its default value is its path.</summary>
    Public Class ScriptFile
        Private ReadOnly mobjInfo As FileInfo

        Friend Sub New(ByVal pobjInfo As FileInfo)
            mobjInfo = pobjInfo
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mobjInfo.Name
            End Get
        End Property

        Public ReadOnly Property Path() As String
            Get
                Return mobjInfo.FullName
            End Get
        End Property

        Public Property Attributes() As Integer
            Get
                Return CInt(mobjInfo.Attributes)
            End Get
            Set(ByVal value As Integer)
                mobjInfo.Attributes = CType(value, FileAttributes)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return mobjInfo.FullName
        End Function

        ''' <summary>Its path where a string is taken (GetExtensionName(objFile)), as its default value.</summary>
        Public Shared Widening Operator CType(ByVal pobjFile As ScriptFile) As String
            Return pobjFile.Path
        End Operator
    End Class

    Public Class TextStream
        Private ReadOnly mobjWriter As StreamWriter

        Friend Sub New(ByVal pobjWriter As StreamWriter)
            mobjWriter = pobjWriter
        End Sub

        Public Sub Write(ByVal Text As String)
            mobjWriter.Write(Text)
        End Sub

        Public Sub WriteLine(Optional ByVal Text As String = "")
            mobjWriter.Write(Text & vbCrLf)
        End Sub

        Public Sub Close()
            mobjWriter.Close()
        End Sub
    End Class

End Namespace
