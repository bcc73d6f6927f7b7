Imports SmartTranslateForm

Public Module Program
    ' The program opens the database beside its executable, which in a test run is the test host.
    Public ReadOnly ProgramDatabase As String = IO.Path.Combine(Application.StartupPath, "FirmData.JalmenoDB")

    ''' <summary>
    ''' Starts the search form as the splash does: the translator loaded, LoadInfo, the language
    ''' chosen, then Show. The sql given is run on the program's copy of the database first.
    ''' </summary>
    Public Function StartSearchForm(ByVal lang As En_InterfaceLanguages, Optional ByVal sql As String = Nothing) As Form_Search
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        IO.File.Copy("FirmData.JalmenoDB", ProgramDatabase, True)
        If sql IsNot Nothing Then
            Process.Start("sqlite3", String.Format("""{0}"" ""{1}""", ProgramDatabase, sql)).WaitForExit()
        End If
        Ch.g_Translator.Load()
        Dim form As New Form_Search()
        form.LoadInfo()
        form.Prop_CurrentDisplayLang = lang
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Runs act and answers the first dialog of type T (other than the search form) that opens
    ''' meanwhile, as a user would.
    ''' </summary>
    Public Sub AnswerDialog(Of T As Form)(ByVal act As Action, ByVal answer As Action(Of T))
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim dialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) Not TypeOf f Is Form_Search)
                                       If dialog IsNot Nothing Then
                                           timer.Stop()
                                           answer(dialog)
                                       End If
                                   End Sub
            timer.Start()
            act()
        End Using
    End Sub

    Public Function Organisations(ByVal form As Form_Search) As List(Of DataStructuresCS.Organization)
        Return CType(GetType(Form_Search).GetField("m_Organisations", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), List(Of DataStructuresCS.Organization))
    End Function

    ''' <summary>
    ''' Presses Find and returns the registration numbers in the result grid, in its order. A message
    ''' box, which a failed search shows, is closed and fails the test.
    ''' </summary>
    Public Function Found(ByVal form As Form_Search) As Integer()
        Dim failed As Boolean = False
        AnswerDialog(Of Form)(AddressOf form.Button_Find.PerformClick,
            Sub(box)
                failed = True
                box.Close()
            End Sub)
        Assert.False(failed)
        Return form.DataGridView_SearchResult.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CType(r.DataBoundItem, DataStructuresCS.Organization).Prop_RegNo).ToArray()
    End Function
End Module
