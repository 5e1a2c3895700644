Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' Reads each file for its MD5 hash and gives its row: name, size, type, hash and folder.
''' </summary>
Public Class FileInfoProvider

    Public Event FileProgressed(ByVal sender As Object, ByVal e As FileInfoEventArgs)
    Public Event FileDone(ByVal sender As Object, ByVal e As FileInfoEventArgs)
    Public Event AllFilesRead(ByVal sender As Object, ByVal e As FileInfoEventArgs)

    Private Const BufferSize As Integer = 1024 * 1024

    ''' <summary>
    ''' Raises FileProgressed while a file is read, FileDone with its row, and AllFilesRead at the
    ''' end; Cancel stops before the next file.
    ''' </summary>
    Public Sub PopulateInfos(ByVal files() As FileInfo)
        For i As Integer = 0 To files.Length - 1
            If blnCanceled Then Exit For
            Dim info As FileInfo = files(i)
            Dim row() As String = {info.Name, SpaceThousands(info.Length), info.Extension, FileHash(info), info.DirectoryName}
            RaiseEvent FileDone(Me, New FileInfoEventArgs(row, i + 1))
        Next
        RaiseEvent AllFilesRead(Me, New FileInfoEventArgs())
    End Sub

    ''' <summary>
    ''' The file's MD5 as 32 upper-case hex digits.
    ''' </summary>
    Public Function FileHash(ByVal info As FileInfo) As String
        Using md5 As MD5 = MD5.Create(), stream As FileStream = info.OpenRead()
            Dim buffer(BufferSize - 1) As Byte
            Dim read As Integer = stream.Read(buffer, 0, BufferSize)
            While read > 0
                md5.TransformBlock(buffer, 0, read, buffer, 0)
                RaiseEvent FileProgressed(Me, New FileInfoEventArgs(info.FullName, CInt(100 * stream.Position \ Math.Max(1, info.Length)), stream.Position, info.Length))
                read = stream.Read(buffer, 0, BufferSize)
            End While
            md5.TransformFinalBlock(buffer, 0, 0)
            Return BitConverter.ToString(md5.Hash).Replace("-", "")
        End Using
    End Function

End Class
