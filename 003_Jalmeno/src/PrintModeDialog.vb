''' <summary>
''' Modal dialog for choosing how information is shown: the short-info button stores SHOW_PRINT and
''' the full-info button stores SHOW_BROWSE, and each closes the dialog with OK. Callers read
''' PrintMode afterwards; if the dialog closes any other way, the field keeps its default value. The
''' form is translated when it loads.
''' </summary>
Public Class PrintModeDialog

  Private print_mode As En_ShowInfoMode


  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub

  Public ReadOnly Property PrintMode() As En_ShowInfoMode
    Get
      Return print_mode
    End Get
  End Property

  Private Sub Button_ShortInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ShortInfo.Click
    print_mode = En_ShowInfoMode.SHOW_PRINT
    Me.DialogResult = DialogResult.OK
  End Sub

  Private Sub Button_FullInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FullInfo.Click
    print_mode = En_ShowInfoMode.SHOW_BROWSE
    Me.DialogResult = DialogResult.OK
  End Sub

  Private Sub PrintModeDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    SmartTranslateForm.Ch.g_Translator.TranslateMe(Me)
  End Sub
End Class
