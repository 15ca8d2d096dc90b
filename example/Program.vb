' The caller's part: usage is dotnet run --project example -- mage|warrior TALENTSTRING SPEC
Module Program
    Sub Main(args As String())
        Dim talentlist As New List(Of String)
        Select Case args(0)
            Case "mage"
                Dim mage As New magetalentclass
                mage.progress(args(1), args(2), talentlist)
            Case "warrior"
                Dim warrior As New warriortalentclass
                warrior.progress(args(1), args(2), talentlist)
        End Select
        For Each entry As String In talentlist
            Console.WriteLine(entry)
        Next
    End Sub
End Module
