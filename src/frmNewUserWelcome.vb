' Modal welcome dialog that opens help pages through the main form passed in, then reports whether
' the user ticked the checkbox.
Option Strict On
Option Explicit On

Public Class frmNewUserWelcome
    Inherits System.Windows.Forms.Form
    Private myParent As frmMain

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Function HelpTheUser(ByVal Parent As frmMain) As Boolean
        ' Set before ShowDialog, since both help buttons call ShowHelp on this form while the
        ' dialog is open.
        myParent = Parent
        Me.ShowDialog()
        ' Read only after the dialog closes.
        Return chkIKnowIt.Checked
    End Function

    Private Sub cRules_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cRules.Click
        myParent.ShowHelp("bogg0001.htm")
    End Sub

    Private Sub cInstructions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cInstructions.Click
        myParent.ShowHelp("bogg0003.htm")
    End Sub

    Private Sub cExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cExit.Click
        Me.Close()
    End Sub


End Class
