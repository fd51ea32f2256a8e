''' <summary>The rules that the jobs rest on, in Data.vb.</summary>
Public Class RuleTests
    <Fact>
    Public Sub StrToColorReadsOnlyTheExactForm()
        ' Only the exact form "RGB(r,g,b)" with no spaces is read.
        Assert.Equal(Color.FromArgb(10, 20, 30), Data.StrToColor("RGB(10,20,30)"))
        ' Text with spaces, like empty text, falls back to green (0,255,0).
        Assert.Equal(Color.FromArgb(0, 255, 0), Data.StrToColor("RGB(10, 20, 30)"))
        Assert.Equal(Color.FromArgb(0, 255, 0), Data.StrToColor(""))
        ' A component above 255 throws ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() Data.StrToColor("RGB(256,0,0)"))
    End Sub

    <Fact>
    Public Sub TabDataTypesGiveTheirLabelsAndColours()
        Dim t As New TabData
        t.SetType(TabType.Have)
        Assert.Equal(Color.FromArgb(255, 224, 192), t.Color)
        Assert.Equal("持っている", t.Type())
        t.SetType(TabType.Place)
        Assert.Equal("置いている", t.Type())
        Assert.Equal(Color.FromArgb(192, 255, 192), t.Color)
        t.SetType(TabType.Take)
        Assert.Equal("持ち帰る", t.Type())
        Assert.Equal(Color.FromArgb(192, 192, 255), t.Color)
        ' A value outside the three types gives an empty label and keeps the previous colour,
        ' (192,192,255).
        t.SetType(7)
        Assert.Equal("", t.Type())
        Assert.Equal(Color.FromArgb(192, 192, 255), t.Color)
    End Sub

    <Fact>
    Public Sub SizeControlerScalesFromTheRecordedSizes()
        Dim panel As New Panel With {.Size = New Size(400, 300)}
        Dim child As New Button With {.Size = New Size(100, 50), .Location = New Point(10, 20)}
        panel.Controls.Add(child)
        Dim sc As New SizeControler(panel)
        sc.SetSize(New Size(800, 600))
        ' A second call with the same size must not double the scaling, because positions are
        ' computed from the sizes recorded at construction and not from the current ones.
        sc.SetSize(New Size(800, 600))
        ' 800x600 is twice 400x300, so (10,20,100,50) becomes (20,40,200,100).
        Assert.Equal(New Rectangle(20, 40, 200, 100), child.Bounds)
        sc.SetSize(New Size(200, 300))
        ' Here the width scales by 0.5 and the height by 1, giving (5,20,50,50).
        Assert.Equal(New Rectangle(5, 20, 50, 50), child.Bounds)
    End Sub

    <Fact>
    Public Sub StrToListTakesEachQuotedText()
        ' Only the quoted texts become elements, so the leading comma adds none.
        Assert.Equal({"NewTabWeb.com", "b"}, Data.StrToList("[,""NewTabWeb.com"",""b""]"))
        Assert.Empty(Data.StrToList("[]"))
    End Sub

    <Fact>
    Public Sub DatesGoToTextAndBack()
        Dim text = Data.DateToStr(New Date(2026, 12, 6, 1, 29, 27))
        ' Seconds are dropped and the day is padded to two digits, but the hour is not: "1:29".
        Assert.Equal("2026年12月06日1:29", text)
        Assert.Equal(New Date(2026, 12, 6, 1, 29, 0), Data.StrToDate(text))
        Assert.Equal(New Date(2026, 12, 16, 13, 5, 0), Data.StrToDate("2026年12月16日13:05"))
        Assert.True(Data.TimeThanBig("2026年12月10日9:30", "2026年12月01日10:00"))
        ' The comparison is strict, so equal times give False.
        Assert.False(Data.TimeThanBig("2026年12月01日10:00", "2026年12月01日10:00"))
        Assert.ThrowsAny(Of Exception)(Function() Data.StrToDate("2026/12/16"))
    End Sub

    <Fact>
    Public Sub SearchBytesSundayFindsBothMarks()
        Dim bytes = System.Text.Encoding.UTF8.GetBytes("a.txt<EOL>hi<EOL>")
        Dim mark = System.Text.Encoding.ASCII.GetBytes("<EOL>")
        ' The result is the index of the mark's first byte: "a.txt" is 5 bytes long, so the first
        ' mark is at 5, and starting at 6 finds the second one at 5+5+2=12.
        Assert.Equal(5L, Data.SearchBytesSunday(bytes, mark, 0))
        Assert.Equal(12L, Data.SearchBytesSunday(bytes, mark, 6))
        Assert.Equal(-1L, Data.SearchBytesSunday(bytes, mark, 13))
        ' A text shorter than the mark gives -1.
        Assert.Equal(-1L, Data.SearchBytesSunday(mark.Take(3).ToArray(), mark, 0))
    End Sub
End Class
