Public Class VersionTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub VersionCheckOffersANewerVersionAndShowsANewNoteOnce()
        Using site As New SiteStandIn
            ' Every message box is answered No, and its text is collected in said.
            Dim said = AnswerMessageBoxes(DialogResult.No)
            Dim main = Start(site.Url, Stored)
            WaitFor(Function() site.Logged("logout user") = 1)
            Assert.Empty(said)

            IO.File.WriteAllText(site.VersionFile, "1000,{Новости: тариф, скидки}")
            main.cmsUpdate.PerformClick()
            WaitFor(Function() site.Logged("logout user") = 2)
            ' The note written as "тариф, скидки" is expected without the space after the comma.
            Assert.Equal("Новости: тариф,скидки", said.Single)
            Assert.Equal("{Новости: тариф,скидки}", RegValue("Note"))
            main.cmsUpdate.PerformClick()
            WaitFor(Function() site.Logged("logout user") = 3)
            ' A second check with the unchanged note adds no box.
            Assert.Single(said)

            IO.File.WriteAllText(site.VersionFile, "1001,{Исправлен вход}")
            main.cmsUpdate.PerformClick()
            WaitFor(Function() site.Logged("logout user") = 4)
            ' Version 1001 with a new note gives one box: the download offer with the update
            ' address, then the note.
            Assert.Equal("Доступна новая версия. Загрузить? (Вы можете сделать это самостоятельно по адресу " & site.Url & "/update)" & vbCrLf & "Исправлен вход", said.Last)
        End Using
    End Sub
End Class
