' Declares the opening HTML table tag used for report markup.
Imports System.Drawing.Printing

Module modReports
    Private Const TableHeader As String = "<table border=1 width=600 align=center>"
End Module
