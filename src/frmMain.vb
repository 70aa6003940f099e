' Designer-managed part of the main form, holding its disposal logic, the report tab's controls,
' and private state fields for undo counters and rain-tab handling.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if disposing the
        ' component container throws.
        Try
            ' Components are released only on explicit disposal, and the Nothing check covers a
            ' form that never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tabReport As System.Windows.Forms.TabPage
    Friend WithEvents cmdProbabalistic As System.Windows.Forms.Button
    Friend WithEvents cmdABSInfo As System.Windows.Forms.Button
    Friend WithEvents rtfSumReport As System.Windows.Forms.RichTextBox

    Private msSavedAs As String
    Private msUndobuffer() As String
    Private mlUndobufferCur() As Integer
    Private miUndoCount As Short
    Private miUndoPosition As Short
    Private mbResetRainTab As Boolean
    Private miRainLstIdx As Short

End Class
