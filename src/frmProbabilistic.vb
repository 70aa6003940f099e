' Declares the form's controls and the state it keeps between event handlers: a data object and a
' calculation object, four chart codes, a file stream with its reader, version numbers and a
' target life. None of these fields is given a value here, so each starts as Nothing, False or
' zero until other code sets it.
Option Strict Off
Option Explicit On

Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProbabilistic
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Private components As System.ComponentModel.IContainer
	Friend WithEvents cboType_Membrane As System.Windows.Forms.ComboBox
	Friend WithEvents txtMean_Membrane As System.Windows.Forms.TextBox
	Friend WithEvents txtStdDev_Membrane As System.Windows.Forms.TextBox
	Friend WithEvents cmdStop As System.Windows.Forms.Button
	Friend WithEvents lblProbOfFail As System.Windows.Forms.Label
	Friend WithEvents txtProbOfFail As System.Windows.Forms.TextBox
	Friend WithEvents lbl95ConInt As System.Windows.Forms.Label
	Friend WithEvents txt95ConInt As System.Windows.Forms.TextBox
	Friend WithEvents fraChartRads As System.Windows.Forms.GroupBox
	Friend WithEvents radChartLen As System.Windows.Forms.RadioButton
	Friend WithEvents radChartDepth As System.Windows.Forms.RadioButton
	Friend WithEvents radChartTime As System.Windows.Forms.RadioButton
	Friend WithEvents lblResCOV As System.Windows.Forms.Label
	Friend WithEvents txtResCOV As System.Windows.Forms.TextBox
	Friend WithEvents lblNumSims As System.Windows.Forms.Label
	Friend WithEvents txtNumSimsRun As System.Windows.Forms.TextBox
	Friend WithEvents cmdReadResFile As System.Windows.Forms.Button
	Friend WithEvents lblRunXofY As System.Windows.Forms.Label
	Friend WithEvents radProbOccur As System.Windows.Forms.RadioButton
#End Region

    Dim mclsData As clsProbDefData
    Dim mclsCalcProb As clsCalcProb


    'Some constants needed later on
    Const TIME As Short = 1
    ''' <summary>
    ''' The four codes run 1 to 4 and are all distinct, so one Short can hold exactly one of them.
    ''' </summary>
    Const DEPTH As Short = 2
    Const LENGTH As Short = 3
    Const OCCUR As Short = 4

    'Some variables for file reading
    Dim m_fsInput As FileStream
    Dim m_frRead As StreamReader
    ''' <summary>
    ''' Public and False by default, so other code can read or set it.
    ''' </summary>
    Public mbFRead As Boolean

    Dim mfYearsOrig As Single
    Dim mfMaxYAxis As Single

    'The overall probabilistic version
    Public mfVersion As Single
    Public miMajor As Integer 'Beginning of each version
    Public miMinor As Integer 'End of each version

    'This is the final destination time for cracks
    Public mfMaxLife As Single
End Class
