Imports SmartTranslateForm

<Collection("Form_Search")>
Public Class StartTests
    <Fact>
    Public Sub SplashAndSearchFormAreBuiltWithTheirResources()
        Using splash As New Form_Splash()
            Assert.NotNull(splash.Icon)
            ' The splash icon and picture must load from resources.
            Assert.NotNull(splash.PictureBox1.Image)
        End Using
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            Assert.Equal(Ch.g_Translator.TranslateString("SEARCH RESULTS", En_InterfaceLanguages.ENG), form.GroupBox_SerchResult.Text)
            ' With no criteria, the grid lists all 24 firms.
            Assert.Equal(24, form.DataGridView_SearchResult.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AMissingDatabaseIsReportedOnceAndNothingMoreIsLoaded()
        ' Deleting the program's copy makes LoadInfo find no database.
        IO.File.Delete(ProgramDatabase)
        Dim shown As Integer = 0
        Using form As New Form_Search()
            AnswerDialog(Of Form)(AddressOf form.LoadInfo,
                Sub(box)
                    shown += 1
                    box.Close()
                End Sub)
        End Using
        ' The missing database must produce exactly one message box, not one per later loading
        ' step.
        Assert.Equal(1, shown)
    End Sub
End Class
