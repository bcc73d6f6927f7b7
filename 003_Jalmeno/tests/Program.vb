Imports SmartTranslateForm

''' <summary>
''' Starts the search form as the splash does: the translator loaded, LoadInfo, the language
''' chosen, then Show.
''' </summary>
Public Module Program
    Public Function StartSearchForm(ByVal lang As En_InterfaceLanguages) As Form_Search
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        ' The program opens the database beside its executable, which in a test run is the test host.
        IO.File.Copy("FirmData.JalmenoDB", IO.Path.Combine(Application.StartupPath, "FirmData.JalmenoDB"), True)
        Ch.g_Translator.Load()
        Dim form As New Form_Search()
        form.LoadInfo()
        form.Prop_CurrentDisplayLang = lang
        form.Show()
        Return form
    End Function
End Module
