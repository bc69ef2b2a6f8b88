' Stand-in for Monthly.exe, the month view that schedvb starts from 表示 > 月間予定 and that is not
' in the repository. Given the year and the month, it prints the month's entries from the day files
' (yyyyMMdd.xml) in the current folder to standard output, a line each after its date, days in order.
Module Monthly

    Sub Main(ByVal args() As String)
        Dim year As Integer = Integer.Parse(args(0))
        Dim month As Integer = Integer.Parse(args(1))
        Dim day As Date
        Dim filename As String

        For cnt As Integer = 1 To Date.DaysInMonth(year, month)
            day = New Date(year, month, cnt)
            filename = String.Format("{0:yyyy}{0:MM}{0:dd}.xml", day)
            If System.IO.File.Exists(filename) Then
                Dim doc As New System.Xml.XmlDocument()
                doc.Load(filename)
                For Each item As System.Xml.XmlNode In doc.SelectNodes("/DateData/item")
                    Console.WriteLine(day.ToString("yyyy/MM/dd") & " " & item.InnerText)
                Next
            End If
        Next
    End Sub

End Module
