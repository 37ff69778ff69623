' Stand-in for the maker's shared library (LibSpacejockWin.Globals), which can't be had: the
' shared helper objects the program calls, written from those calls.
Namespace LibSpacejockWin.Globals

    Public Module modGlobals
        Public cFile As New clsFile
        Public cXML As New clsXML
        Public cText As New clsText
        Public cLog As New clsLog
        Public cSettings As New clsSettings
        Public cSettingsW As New clsSettingsW
        Public cDelay As New clsDelay
        Public cSpecialFolders As New clsSpecialFolders
        Public cShowErr As New clsShowErr
        Public cDateSubs As New clsDateSubs
        Public cMenuSubs As New clsMenuSubs
        Public cFileSel As New clsFileSel
        Public cGetDate As New clsGetDate
        Public cGetTime As New clsGetTime
        Public cWWW As New clsWWW
        Public cDecrypt As New clsDecrypt
        Public cReg As New clsReg
    End Module

    Public Class clsText
        Public Function JoinStrings(First As String, Second As String) As String
            Return First & Second
        End Function

        Public Function AddQuotes(Text As String) As String
            Return Chr(34) & Text & Chr(34)
        End Function
    End Class

    Public Class clsDelay
        Public Sub DoEvents()
            Application.DoEvents()
        End Sub

        Public Sub Sleep(Milliseconds As Integer)
            Threading.Thread.Sleep(Milliseconds)
        End Sub
    End Class

    Public Class clsSpecialFolders
        Public ReadOnly Property MyDocsFolder() As String
            Get
                Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End Get
        End Property
    End Class

    Public Class clsShowErr
        Public Sub ShowErr(Message As String, Method As Reflection.MethodBase, Extra As String)
            cLog.AddAction(Message & " " & Extra, Method)
            cLog.WriteActionsToLog()
            MsgBox(Message & If(Extra = "", "", vbCrLf & Extra), MsgBoxStyle.Exclamation, Application.ProductName)
        End Sub
    End Class

    Public Class clsDateSubs
        ''' <summary>
        ''' Day, month name and year in this culture, which DateValue and CDate read back.
        ''' </summary>
        Public Function ShortFormatDate(ThisDate As Date) As String
            Return Format(ThisDate, "dd MMM yyyy")
        End Function
    End Class

    Public Class clsMenuSubs
        Public Sub DisableDropdownItems(Menu As ContextMenuStrip)
            DisableItems(Menu.Items)
        End Sub

        Public Sub DisableDropdownItems(Menu As ToolStripMenuItem)
            DisableItems(Menu.DropDownItems)
        End Sub

        Private Sub DisableItems(Items As ToolStripItemCollection)
            For Each Item As ToolStripItem In Items
                If Not TypeOf Item Is ToolStripSeparator Then Item.Enabled = False
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Builds the update source's addresses from the setting UpdateSource: an http address or a
    ''' local folder. Unset, the links are empty and a check reports the source unreachable.
    ''' </summary>
    Public Class clsWWW
        Public Function GenVersionLink(ProgName As String, Beta As Boolean) As String
            Return SourceLink(ProgName & If(Beta, "Beta", "") & "Version.txt")
        End Function

        Public Function GenDetailsLink(ProgName As String, Beta As Boolean) As String
            Return SourceLink(ProgName & If(Beta, "Beta", "") & "Details.txt")
        End Function

        Private Function SourceLink(FileName As String) As String
            Dim Source As String = cSettings.sGet("UpdateSource", "")
            If Source = "" Then Return ""
            If Not Source.Contains("://") Then Source = New Uri(IO.Path.GetFullPath(Source)).AbsoluteUri
            Return New Uri(New Uri(Source.TrimEnd("/"c) & "/"), FileName).AbsoluteUri
        End Function
    End Class

    ''' <summary>
    ''' Stand-in for the licence check's decoding: it decodes nothing and gives the text back.
    ''' </summary>
    Public Class clsDecrypt
        Public Function DecryptWithUnwrapW(Text As String) As String
            Return Text
        End Function
    End Class

    ''' <summary>
    ''' Stand-in for the licence check: it always refuses, so no name or serial registers.
    ''' </summary>
    Public Class clsReg
        Public Function PassedReg(ProgCode As String, RegName As String, RegSerial As String) As Boolean
            Return False
        End Function
    End Class
End Namespace

Namespace LibSpacejockWin.App

    Public Class App
        ''' <summary>
        ''' The program's folder.
        ''' </summary>
        Public Shared ReadOnly Property Path() As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory
            End Get
        End Property

        Public Shared Function Version() As String
            Return Application.ProductVersion
        End Function
    End Class
End Namespace
