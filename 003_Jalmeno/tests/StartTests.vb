Imports SmartTranslateForm

<Collection("Form_Search")>
Public Class StartTests
    <Fact>
    Public Sub SplashAndSearchFormAreBuiltWithTheirResources()
        Using splash As New Form_Splash()
            Assert.NotNull(splash.Icon)
            Assert.NotNull(splash.PictureBox1.Image)
        End Using
        Using form As Form_Search = StartSearchForm(En_InterfaceLanguages.ENG)
            Assert.Equal(Ch.g_Translator.TranslateString("SEARCH RESULTS", En_InterfaceLanguages.ENG), form.GroupBox_SerchResult.Text)
            Assert.Equal(24, form.DataGridView_SearchResult.Rows.Count)
        End Using
    End Sub
End Class
