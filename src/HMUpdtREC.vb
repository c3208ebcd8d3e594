' Defines part of a Windows Forms form: its constructor, its disposal, the controls it owns and
' the fields that hold state for the rest of the class. The constructor builds the form through
' InitializeComponent. Dispose releases the designer's component container before handing off to
' the base Form. The fields keep query text, flags, counters, data tables and numeric rates alive
' between events, so any method of the form can read what another left behind.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MySql.Data.MySqlClient
Imports iTextSharp
Imports iTextSharp.text
Imports System.Object
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class HMUpdtREC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Code that touches the declared controls must come after this call, because
    ''' InitializeComponent is the call that creates and lays them out.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form is still disposed even when disposing the
        ' component container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not on the
            ' finalizer path; Nothing means no components were ever registered.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class attach to these controls; assigning a different
    ''' control to a field moves its handlers to that control.
    ''' </summary>
    Friend WithEvents entrydate As DateTimePicker
    Friend WithEvents Label12 As Label
    Friend WithEvents islocked As Label
    Friend WithEvents tprevdues As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents appid As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents ttestcharges As TextBox
    Friend WithEvents txtttestcharges As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Panel6 As Panel
    Friend WithEvents findcell As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents finddrname As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents findpatcode As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents findvoch As TextBox
    Friend WithEvents FindNow As Button
    Friend WithEvents findpatient As TextBox
    Friend WithEvents FindGrid As DataGridView
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents updtdate As System.Windows.Forms.TextBox
    Friend WithEvents entrdate As System.Windows.Forms.TextBox
    Friend WithEvents updtuser As System.Windows.Forms.TextBox
    Friend WithEvents entruser As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents h_appid As Button
    Friend WithEvents txtcardchgs As Label
    Friend WithEvents PanelSRB As Panel
    Friend WithEvents srbpct As TextBox
    Friend WithEvents srbinvno As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents consincsrb As TextBox
    Friend WithEvents srbamnt As TextBox
    Friend WithEvents conswosrb As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents cmdPrntNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cnicno As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents findsrbinvno As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents isCancel As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents patienteye As ComboBox
    Friend WithEvents cmdPrntPS As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator

    ''' <summary>
    ''' These fields are typed as the VariantType enumeration, so each stores one of that enum's
    ''' values and starts at its zero member.
    ''' </summary>
    Dim ActiInit As VariantType
    Dim CurRec As VariantType
    Dim AddMode As VariantType
    Dim misErrors As VariantType
    Dim mQuery As String
    Dim MaxCode As VariantType
    Dim CurrCode As VariantType
    Dim mtranno As Integer
    Private dtFindHelpData As DataTable
    Dim mFindQuery As String
    Dim mFindCond As String
    Dim sErrMessage As String
    Dim mCurrDate As Date
    Dim mCorrCode As String
    ''' <summary>
    ''' All four Boolean fields start False.
    ''' </summary>
    Dim AlowAdd As Boolean
    Dim AlowEdt As Boolean
    Dim AlowDel As Boolean
    Dim AlowPrnt As Boolean
    Private dtTable1 As DataTable
    Private dtTable2 As DataTable
    ''' <summary>
    ''' Both counters start at zero, as does mtranno, which has no initializer but is an Integer.
    ''' </summary>
    Dim mtranno2 As Integer = 0
    Dim mtranno1 As Integer = 0
    Dim dtTable As DataTable
    ''' <summary>
    ''' Both rates start at zero, so a product using either one stays zero until it is assigned.
    ''' </summary>
    Dim MSRBPct As Double = 0
    Dim MCardChgsPct As Double = 0
End Class
