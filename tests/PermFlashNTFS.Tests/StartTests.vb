Imports System.Security.Principal
Imports System.Threading

Public Class StartTests
    Inherits WizardTest

    <Fact>
    Public Sub AdministratorGetsTheWelcomePage()
        Dim wizard As Form_Main = Start()

        Assert.True(wizard.Visible)
        Assert.True(wizard.Panel1.Visible)
        ' On a fresh start only the first panel may be visible.
        Assert.False(wizard.Panel2.Visible Or wizard.Panel3.Visible Or wizard.Panel4.Visible Or wizard.Panel5.Visible)
        Assert.NotNull(wizard.PictureBox1.Image)
    End Sub

    <Fact>
    Public Sub UserOutsideTheAdministratorsRoleIsTurnedAway()
        ' Replaces the base constructor's administrator principal with one whose only role is
        ' Users.
        Thread.CurrentPrincipal = New GenericPrincipal(New GenericIdentity("guest"), {"Users"})
        Dim wizard As Form_Main = Nothing

        ' OK answers each box raised during startup; Single below requires exactly one.
        Dim seen = Answering(DialogResult.OK, Sub() wizard = Start())

        Assert.StartsWith("Error: Insufficient User Rights", Assert.Single(seen))
        Assert.False(wizard.Visible)
    End Sub

    <Fact>
    Public Sub FaqLinkOpensTheQuestions()
        Dim wizard As Form_Main = Start()

        Click(wizard.LinkLabel_Explain1)

        ' Single fails if the link opened no explanation form or more than one.
        Dim faq As Form_Explanation = Application.OpenForms.OfType(Of Form_Explanation)().Single()
        Assert.True(faq.Visible)
        Assert.Contains("[MET] the IIS MetaBase.xml file", faq.TextBox_FAQ.Text)
        ' Closed here because the base Dispose only disposes forms that Start created.
        faq.Close()
    End Sub

End Class
