' Stand-in for the Scripting runtime's FileSystemObject, which cannot be had here: only what the
' program calls, done with System.IO.
Namespace Scripting

    Public Class FileSystemObject
        Public Function FileExists(ByVal path As String) As Boolean
            Return File.Exists(path)
        End Function

        ''' <summary>The folder at path; an error when it does not exist.</summary>
        Public Function GetFolder(ByVal path As String) As Folder
            If Not Directory.Exists(path) Then Throw New DirectoryNotFoundException(path)
            Return New Folder(path)
        End Function
    End Class

    Public Class Folder
        Private ReadOnly m_Path As String

        Friend Sub New(ByVal path As String)
            m_Path = path
        End Sub

        ''' <summary>The bytes of every file in the folder and its subfolders.</summary>
        Public ReadOnly Property Size As Double
            Get
                Dim total As Double = 0
                For Each name As String In Directory.GetFiles(m_Path, "*", SearchOption.AllDirectories)
                    total += New FileInfo(name).Length
                Next
                Return total
            End Get
        End Property
    End Class

End Namespace
