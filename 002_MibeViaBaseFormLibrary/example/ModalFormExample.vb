''' <summary>
''' Example: shows a frmGenericModalForm and prints how it was closed. OK gives OK; Cancel, Esc and
''' the toolbar Close button give Cancel; F1 shows the info message.
''' </summary>
Module ModalFormExample

    <STAThread()> Sub Main()
        Dim Frm As New MibeVia.BaseFormLibrary.frmGenericModalForm
        Console.WriteLine(Frm.ShowDialog().ToString())
    End Sub

End Module
