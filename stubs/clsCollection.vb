' Stand-in for the maker's shared library (LibSpacejock), which can't be had: a 1-based typed
' collection, written from the program's calls.
Namespace LibSpacejock

    Public Class clsCollection(Of T)
        Implements IEnumerable(Of T)

        Private ReadOnly mvarItems As New Collection

        Public Sub Add(Item As T)
            mvarItems.Add(Item)
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As T
            Get
                Return CType(mvarItems(Index), T)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return mvarItems.Count
            End Get
        End Property

        Public Iterator Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            For Each ThisItem As T In mvarItems
                Yield ThisItem
            Next
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
End Namespace

Namespace LibSpacejock.SJZip

    ''' <summary>
    ''' Writes a list of files into a new zip, each under its path relative to BaseFolder (files
    ''' outside it by name alone).
    ''' </summary>
    Public Class clsBackup
        Public Function BackupToZip(Files As clsCollection(Of String), ZipFile As String, BaseFolder As String) As Boolean
            Try
                If IO.File.Exists(ZipFile) Then IO.File.Delete(ZipFile)
                Dim BaseFull As String = IO.Path.GetFullPath(BaseFolder).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
                Using Zip As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(ZipFile, IO.Compression.ZipArchiveMode.Create)
                    For Each ThisFile As String In Files
                        If IO.File.Exists(ThisFile) Then
                            Dim FullName As String = IO.Path.GetFullPath(ThisFile)
                            Dim EntryName As String = IO.Path.GetFileName(FullName)
                            If FullName.StartsWith(BaseFull) Then EntryName = FullName.Substring(BaseFull.Length).Replace("\", "/")
                            Using Source As New IO.FileStream(FullName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite),
                                  Target As IO.Stream = Zip.CreateEntry(EntryName).Open()
                                Source.CopyTo(Target)
                            End Using
                        End If
                    Next
                End Using
                Return True
            Catch ex As Exception
                LibSpacejockWin.Globals.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function
    End Class
End Namespace
