' Stand-in for the maker's shared library (LibSpacejockWin.Globals), which can't be had: the file,
' XML-text, log and settings helpers, written from the program's calls.
Imports System.IO
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace LibSpacejockWin.Globals

    ''' <summary>
    ''' File helpers. ShowError asks for a message box when a read or write fails; the failure is
    ''' always logged and reported by the result.
    ''' </summary>
    Public Class clsFile
        Public Function ReadTextFile(FileName As String, ByRef Text As String) As Boolean
            Return LoadTextFile(FileName, Text, False)
        End Function

        Public Function LoadTextFile(FileName As String, ByRef Text As String, ShowError As Boolean) As Boolean
            Dim Read As String = ""
            LoadTextFile = Attempt(Sub() Read = File.ReadAllText(FileName), ShowError)
            Text = Read
        End Function

        Public Function WriteTextFile(FileName As String, Text As String, ShowError As Boolean) As Boolean
            Return Attempt(Sub() File.WriteAllText(FileName, Text), ShowError)
        End Function

        ''' <summary>
        ''' Adds Text as one line at the end of the file, creating it if need be.
        ''' </summary>
        Public Function AppendToTextFile(FileName As String, Text As String, ShowError As Boolean) As Boolean
            Return Attempt(Sub() File.AppendAllText(FileName, Text & Environment.NewLine), ShowError)
        End Function

        Private Function Attempt(Action As Action, ShowError As Boolean) As Boolean
            Try
                Action()
                Return True
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
                If ShowError Then MsgBox(ex.Message, MsgBoxStyle.Exclamation, Application.ProductName)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' True when the file is gone afterwards, including when it never existed.
        ''' </summary>
        Public Function EraseFile(FileName As String) As Boolean
            Return Attempt(Sub() If File.Exists(FileName) Then File.Delete(FileName), False)
        End Function

        Public Function FileExists(FileName As String) As Boolean
            Return File.Exists(FileName)
        End Function

        Public Function FolderExists(FolderName As String) As Boolean
            Return Directory.Exists(FolderName)
        End Function

        Public Sub MkMissingDir(FolderName As String)
            Directory.CreateDirectory(FolderName)
        End Sub

        ''' <summary>
        ''' Adds the bare names of the folder's files that fit Pattern, in name order.
        ''' </summary>
        Public Sub FillFiles(FolderName As String, Pattern As String, Files As LibSpacejock.clsCollection(Of String))
            FillNames(Directory.GetFiles(FolderName, Pattern), Files)
        End Sub

        Public Sub FillFolders(FolderName As String, Folders As LibSpacejock.clsCollection(Of String))
            FillNames(Directory.GetDirectories(FolderName), Folders)
        End Sub

        Private Sub FillNames(Paths() As String, Names As LibSpacejock.clsCollection(Of String))
            Array.Sort(Paths, StringComparer.Ordinal)
            For Each ThisPath As String In Paths
                Names.Add(Path.GetFileName(ThisPath))
            Next
        End Sub

        Public Function ExtOnly(FileName As String) As String
            Return Path.GetExtension(FileName).TrimStart("."c)
        End Function

        Public Function FileWithoutExt(FileName As String) As String
            Return Path.ChangeExtension(FileName, Nothing)
        End Function

        Public Function PathOnly(FileName As String) As String
            Return Path.GetDirectoryName(FileName)
        End Function

        Public Function AddSlashIfMissing(FolderName As String) As String
            If FolderName.EndsWith(Path.DirectorySeparatorChar) Then Return FolderName
            Return FolderName & Path.DirectorySeparatorChar
        End Function

        ''' <summary>
        ''' Opens the file with the desktop's handler for it; a program is started. Mono's shell
        ''' start can't hand a document on, so on Unix xdg-open is asked for it.
        ''' </summary>
        Public Sub RunFile(FileName As String)
            Try
                If Environment.OSVersion.Platform = PlatformID.Unix AndAlso Not FileName.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
                    Process.Start(New ProcessStartInfo("xdg-open", """" & FileName & """") With {.UseShellExecute = False})
                Else
                    Process.Start(New ProcessStartInfo(FileName) With {.UseShellExecute = True})
                End If
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Tagged values in text. &amp;, &lt;, &gt; and characters past ASCII are written as XML
    ''' entities, so the file stays valid under its iso-8859-1 declaration; dates are written
    ''' without regard to culture.
    ''' </summary>
    Public Class clsXML
        Private Const DateFormat As String = "yyyy-MM-ddTHH:mm:ss.FFFFFFF"

        Public Function EncloseString(Value As String, OpenTag As String, CloseTag As String) As String
            Dim Escaped As New Text.StringBuilder
            For Each C As Char In If(Value, "")
                Select Case C
                    Case "&"c : Escaped.Append("&amp;")
                    Case "<"c : Escaped.Append("&lt;")
                    Case ">"c : Escaped.Append("&gt;")
                    Case Else
                        If AscW(C) > 127 Then Escaped.Append("&#" & AscW(C) & ";") Else Escaped.Append(C)
                End Select
            Next
            Return OpenTag & Escaped.ToString & CloseTag
        End Function

        Public Function EncloseDate(Value As Date, OpenTag As String, CloseTag As String) As String
            Return OpenTag & Value.ToString(DateFormat, CultureInfo.InvariantCulture) & CloseTag
        End Function

        Public Function ExtractString(XMLData As String, OpenTag As String, CloseTag As String) As String
            Dim Text As String = ExtractBetweenTags(XMLData, OpenTag, CloseTag)
            Text = Regex.Replace(Text, "&#(\d+);", Function(M) ChrW(CInt(M.Groups(1).Value)))
            Return Text.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&")
        End Function

        Public Function ExtractDate(XMLData As String, OpenTag As String, CloseTag As String) As Date
            Return Date.Parse(ExtractBetweenTags(XMLData, OpenTag, CloseTag), CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The text between the first OpenTag and the CloseTag after it; "" when either is missing.
        ''' </summary>
        Public Function ExtractBetweenTags(XMLData As String, OpenTag As String, CloseTag As String) As String
            Dim First As Integer = XMLData.IndexOf(OpenTag, StringComparison.Ordinal)
            If First < 0 Then Return ""
            First += OpenTag.Length
            Dim Last As Integer = XMLData.IndexOf(CloseTag, First, StringComparison.Ordinal)
            If Last < 0 Then Return ""
            Return XMLData.Substring(First, Last - First)
        End Function

        ''' <summary>
        ''' Splits the text between OpenTag and CloseTag after each ElementEnd, so every element but
        ''' the trailing rest ends with ElementEnd.
        ''' </summary>
        Public Sub ExtractXMLArray(XMLData As String, OpenTag As String, CloseTag As String, ElementEnd As String, ByRef Elements() As String)
            Elements = ExtractBetweenTags(XMLData, OpenTag, CloseTag).Split({ElementEnd}, StringSplitOptions.None)
            For I As Integer = 0 To Elements.Length - 2
                Elements(I) &= ElementEnd
            Next
        End Sub
    End Class

    ''' <summary>
    ''' LogEvent writes at once; AddAction keeps lines until WriteActionsToLog appends them.
    ''' </summary>
    Public Class clsLog
        Private mvarFilename As String = Path.Combine(LibSpacejockWin.App.App.Path, "Log.txt")
        Private ReadOnly mvarActions As New List(Of String)

        Public Sub OverrideLogFilename(FileName As String)
            mvarFilename = FileName
        End Sub

        Public ReadOnly Property CurrentLogFilename() As String
            Get
                Return mvarFilename
            End Get
        End Property

        ''' <summary>
        ''' NewLog starts the log file afresh with this line.
        ''' </summary>
        Public Sub LogEvent(Text As String, Optional NewLog As Boolean = False)
            If NewLog Then cFile.EraseFile(mvarFilename)
            cFile.AppendToTextFile(mvarFilename, Stamp(Text), False)
        End Sub

        Public Sub AddAction(Text As String)
            SyncLock mvarActions
                mvarActions.Add(Stamp(Text))
            End SyncLock
        End Sub

        Public Sub AddAction(Text As String, Method As Reflection.MethodBase)
            AddAction(Method.DeclaringType.Name & "." & Method.Name & ": " & Text)
        End Sub

        Public Sub AddAction(ex As Exception, Method As Reflection.MethodBase)
            AddAction(ex.ToString, Method)
        End Sub

        Public Sub WriteActionsToLog()
            SyncLock mvarActions
                If mvarActions.Count = 0 Then Return
                If cFile.AppendToTextFile(mvarFilename, String.Join(Environment.NewLine, mvarActions), False) Then mvarActions.Clear()
            End SyncLock
        End Sub

        Private Function Stamp(Text As String) As String
            Return Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & Text
        End Function
    End Class

    ''' <summary>
    ''' Settings as key=value lines; a missing file loads as no settings.
    ''' </summary>
    Public Class clsSettings
        Private ReadOnly mvarValues As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub LoadSettings(FileName As String)
            mvarValues.Clear()
            If Not File.Exists(FileName) Then Return
            For Each Line As String In File.ReadAllLines(FileName)
                Dim Split As Integer = Line.IndexOf("="c)
                If Split > 0 Then mvarValues(Line.Substring(0, Split)) = Line.Substring(Split + 1)
            Next
        End Sub

        Public Sub SaveSettings(FileName As String)
            cFile.WriteTextFile(FileName, String.Concat(mvarValues.Select(Function(P) P.Key & "=" & P.Value & Environment.NewLine)), True)
        End Sub

        ''' <summary>
        ''' The stored value in the type of Default; Default when it is missing or does not convert.
        ''' </summary>
        Public Function sGet(Key As String, [Default] As Object) As Object
            If Not mvarValues.ContainsKey(Key) Then Return [Default]
            Try
                Return Convert.ChangeType(mvarValues(Key), [Default].GetType(), CultureInfo.InvariantCulture)
            Catch
                Return [Default]
            End Try
        End Function

        Public Sub sSet(Key As String, Value As Object)
            mvarValues(Key) = Convert.ToString(Value, CultureInfo.InvariantCulture)
        End Sub
    End Class

    ''' <summary>
    ''' Window placement and list column widths, kept in cSettings under the caller's key.
    ''' </summary>
    Public Class clsSettingsW
        Public Sub ReadWindowSettings(Key As String, Form As Form, WithSize As Boolean)
            Dim Left As Integer = cSettings.sGet(Key & "Left", -1)
            Dim Top As Integer = cSettings.sGet(Key & "Top", -1)
            If Left < 0 Or Top < 0 Then Return
            Form.StartPosition = FormStartPosition.Manual
            Form.Location = New Point(Left, Top)
            If WithSize Then Form.Size = New Size(cSettings.sGet(Key & "Width", Form.Width), cSettings.sGet(Key & "Height", Form.Height))
        End Sub

        ''' <summary>
        ''' Only a window in its normal state is stored.
        ''' </summary>
        Public Sub StoreWindowSettings(Key As String, Form As Form)
            If Form.WindowState <> FormWindowState.Normal Then Return
            cSettings.sSet(Key & "Left", Form.Left)
            cSettings.sSet(Key & "Top", Form.Top)
            cSettings.sSet(Key & "Width", Form.Width)
            cSettings.sSet(Key & "Height", Form.Height)
        End Sub

        Public Sub ReadColumnSettings(Key As String, List As ListView)
            Dim Widths() As String = CStr(cSettings.sGet(Key & "Columns", "")).Split(","c)
            For I As Integer = 0 To Math.Min(Widths.Length, List.Columns.Count) - 1
                If IsNumeric(Widths(I)) Then List.Columns(I).Width = CInt(Widths(I))
            Next
        End Sub

        Public Sub StoreColumnSettings(Key As String, List As ListView)
            cSettings.sSet(Key & "Columns", String.Join(",", List.Columns.Cast(Of ColumnHeader).Select(Function(C) C.Width)))
        End Sub
    End Class
End Namespace
