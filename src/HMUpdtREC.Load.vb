' Sets up the receipt entry form when it loads. It puts the component's file version in the title,
' turns the access string into add, edit, delete and print flags, fills the pay mode, surgery,
' consultant and session lists, and reads percentages from the adsetup table. The form's Tag
' decides which fields are shown. It then either opens a new receipt prefilled from a given
' appointment or patient number, or runs a search and loads an existing receipt through InitReco.
' AddMode and CurRec act as shared two-state flags (Empty or Null) and are set before RefrForm and
' ActiForm run.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.IO
Imports System.Web.UI.WebControls

Partial Public Class HMUpdtREC
    Inherits System.Windows.Forms.Form

    Private Sub HMUpdtREC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dt As DataTable
        Dim dtApp As DataTable
        Dim sLogicVersion As String = ""
        Dim sAsmName, dllPath As String
        Dim FVerInfo
        sAsmName = Me.GetType().Assembly.GetName.Name
        dllPath = sAsmName & ".dll"
        ' If the DLL is not found under sComponentPath, sLogicVersion stays empty and the title
        ' ends in "Ver. " with no number.
        If System.IO.File.Exists(sComponentPath & "\" & dllPath) Then
            FVerInfo = FileVersionInfo.GetVersionInfo(sComponentPath & "\" & dllPath)
            sLogicVersion = FVerInfo.FileVersion
        End If

        Me.Text = sMenudesc & " @ " & sCompName & " (" & sUserId & ") Ver. " & sLogicVersion

        ' Each of the first four characters of sAccess is one permission. For example, "1101"
        ' allows add, edit and print but not delete. A string shorter than four characters makes
        ' Mid return "", so the missing permissions are False.
        AlowAdd = (Mid(sAccess, 1, 1) = "1")
        AlowEdt = (Mid(sAccess, 2, 1) = "1")
        AlowDel = (Mid(sAccess, 3, 1) = "1")
        AlowPrnt = (Mid(sAccess, 4, 1) = "1")

        ' VariantType.Empty and VariantType.Null serve here only as two marker values. Empty means
        ' no current record or not adding; Null means the opposite.
        ActiInit = VariantType.Empty
        CurRec = VariantType.Empty
        AddMode = VariantType.Empty

        doctype.Text = "HMREC"

        Me.Tag = sFormpara

        mCurrDate = Now
        Me.KeyPreview = True
        cmdPrntNew.Visible = False

        entrydate.Format = DateTimePickerFormat.Custom
        entrydate.CustomFormat = sDtFormatMMM
        entrydate.Value = mCurrDate
        Me.WindowState = FormWindowState.Maximized

        bindHMPayModes()
        BindSurgeryProc()
        BindConsultants()
        BindSessions()

        sAcctPwd = ""

        ' Only the first adsetup row is read. A null column leaves the existing MSRBPct,
        ' MCardChgsPct or sAcctPwd value in place.
        dt = getdata(dsnCompType, dsnCompStr, "select * from adsetup")
        If dt.Rows.Count > 0 Then
            If IsDBNull(dt.Rows(0)!srbpct) Then
            Else
                MSRBPct = Val(dt.Rows(0)!srbpct)
            End If

            If (IsDBNull(dt.Rows(0)!cardchgspct)) Then
            Else
                MCardChgsPct = Val(dt.Rows(0)!cardchgspct)
            End If


            If IsDBNull(dt.Rows(0)!delepwd) Then
            Else
                ' delepwd passes through Val, so the stored text is the numeric value. For
                ' example, "0042" becomes "42".
                sAcctPwd = Val(dt.Rows(0)!delepwd)
            End If

        End If
        ' A Tag of "HMREC" keeps the designer's visibility. "HMRECC" shows the consultation fields
        ' and PanelSRB and hides the grid, test, surgery and daycare fields. Any other tag does
        ' the reverse.
        If Me.Tag = "HMREC" Then

        Else
            If Me.Tag = "HMRECC" Then
                txtconsultation.Visible = True
                consultation.Visible = True
                PanelSRB.Visible = True
                DataGridView1.Visible = False
                txtttestcharges.Visible = False
                ttestcharges.Visible = False
                surgery_name.Visible = False
                surgery_refr.Visible = False
                surgerycode.Visible = False
                txtsurgery_name.Visible = False
                daycare.Visible = False
            Else
                txtconsultation.Visible = False
                consultation.Visible = False
                PanelSRB.Visible = False
                DataGridView1.Visible = True
                txtttestcharges.Visible = True
                ttestcharges.Visible = True
                surgery_name.Visible = True
                surgery_refr.Visible = True
                surgerycode.Visible = True
                txtsurgery_name.Visible = True
                daycare.Visible = True
            End If
        End If

        ' surgerycode is hidden whatever branch ran above.
        surgerycode.Visible = False

        AddMode = VariantType.Empty
        CurRec = VariantType.Empty
        sErrMessage = ""

        isCancel.Visible = False
        islocked.Visible = False
        appid.Text = 0
        drname.Text = ""
        mrno.Text = 0
        patientname.Text = ""
        drname.Text = ""
        consultation.Text = 0
        daycare.Text = 0
        tbillamnt.Text = 0
        discount.Text = 0
        gamount.Text = 0
        paidamount.Text = 0
        remainingamount.Text = 0
        paymentmode.Text = ""
        surgery_name.Text = ""
        surgerycode.Text = ""
        staffshift.Text = sStafShift
        insamount.Text = 0
        netamount.Text = 0
        collcash.Text = 0
        collcheq.Text = 0
        collcard.Text = 0
        cheqno.Text = ""
        cheqbank.Text = ""
        cardno.Text = ""
        cardbank.Text = ""
        entruser.Text = ""
        entrdate.Text = ""
        updtuser.Text = ""
        updtdate.Text = ""
        srbinvno.Text = ""
        conswosrb.Text = 0
        srbpct.Text = MSRBPct
        srbamnt.Text = 0
        consincsrb.Text = 0


        ' A nonzero appointment id or patient number starts a new receipt. "**NEW**" stands in for
        ' the receipt number, and AddMode becomes Null to mark add mode.
        If sfindappid <> 0 Or sFindMRNo <> 0 Then
            entrydate.Value = mCurrDate
            receiptno.Text = "**NEW**"
            srbpct.Text = MSRBPct
            CurRec = VariantType.Empty
            AddMode = VariantType.Null
            If sFindMRNo <> 0 Then mrno.Text = sFindMRNo
            If sfindappid <> 0 Then
                appid.Text = sfindappid
                mQuery = "appid=" & Val(appid.Text) & ""
                ' Errors while reading the appointment are skipped, leaving the fields at their
                ' defaults. On Error GoTo 0 below restores normal exception handling.
                On Error Resume Next
                dtApp = hmgetappointments(mQuery)
                If dtApp.Rows.Count < 1 Then
                Else
                    If IsDBNull(dtApp.Rows(0)!drname) Then
                    Else
                        drname.Text = dtApp.Rows(0)!drname
                    End If
                    If IsDBNull(dtApp.Rows(0)!mrno) Then
                        mrno.Text = 0
                    Else
                        ' An appointment's mrno replaces one taken from sFindMRNo because it is
                        ' assigned afterwards.
                        mrno.Text = Trim(dtApp.Rows(0)!mrno)
                    End If
                    If IsDBNull(dtApp.Rows(0)!patientname) Then
                        patientname.Text = ""
                    Else
                        patientname.Text = dtApp.Rows(0)!patientname
                    End If
                End If
                On Error GoTo 0

            End If
            ' The patient master record overrides the appointment's patient name and also fills
            ' cnicno.
            If Val(mrno.Text) <> 0 Then
                mQuery = "Select * from HMPatients where mrno=" & Val(mrno.Text) & " "
                Dim dt1 As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                If dt1.Rows.Count < 1 Then
                Else
                    If IsDBNull(dt1.Rows(0)!patientname) Then
                    Else
                        patientname.Text = dt1.Rows(0)!patientname
                    End If
                    If IsDBNull(dt1.Rows(0)!cnicno) Then
                    Else
                        cnicno.Text = dt1.Rows(0)!cnicno
                    End If
                End If
            End If
            PopulateGridView()
            RefrTotal()
            ActiForm()
            drname.Focus()
        Else
            ' Without find values, the search runs and then the receipt number is blanked, so
            ' InitReco looks up an empty receipt number.
            Find_Now()
            receiptno.Text = ""
            InitReco()
        End If
    End Sub

    ''' <summary>
    ''' Both the display and value members are sessiondesc, so the selected value is the session
    ''' text itself. The staffshift.Text assignment made later in Load picks the matching entry.
    ''' </summary>
    Private Sub BindSessions()
        Dim dts As DataTable = HMSessions()
        staffshift.DisplayMember = "sessiondesc"
        staffshift.ValueMember = "sessiondesc"
        staffshift.DataSource = dts.DefaultView
        If dts.Rows.Count < 1 Then
        Else
            staffshift.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Only pay modes whose iscancel is null or not positive are listed. The text is cleared
    ''' afterwards so that no mode starts selected, unlike the other lists, which select their first
    ''' row.
    ''' </summary>
    Private Sub bindHMPayModes()
        Dim dt As DataTable = getdataseq(dsnCompType, dsnCompStr, "select * from HMPayModes where (iscancel is null or iscancel<=0) order by paymdesc")
        paymentmode.DisplayMember = "paymdesc"
        paymentmode.ValueMember = "paymcode"
        paymentmode.DataSource = dt.DefaultView
        paymentmode.Text = ""
    End Sub
    Private Sub BindSurgeryProc()
        Dim dt As DataTable = HMSurgery_getdata()
        surgery_name.DisplayMember = "servdesc"
        surgery_name.ValueMember = "servcode"
        surgery_name.DataSource = dt.DefaultView
        If dt.Rows.Count < 1 Then
        Else
            surgery_name.SelectedIndex = 0
        End If
    End Sub
    Private Sub BindConsultants()
        Dim dt As DataTable = getdataseq(dsnCompType, dsnCompStr, "select * from hmconsultants where (iscancel is null or iscancel<=0) order by consname")
        drname.DisplayMember = "consname"
        drname.ValueMember = "consid"
        drname.DataSource = dt.DefaultView
        If dt.Rows.Count < 1 Then
        Else
            drname.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' The lookup runs only when not in add mode. Single quotes in the receipt number are doubled
    ''' so that they stay inside the SQL literal. CurRec becomes Null when a matching HMRecMast row
    ''' exists and Empty otherwise. The form is refreshed and activated in either case.
    ''' </summary>
    Private Sub InitReco()
        Dim dt As DataTable
        Dim isMatch As Boolean = (AddMode = VariantType.Empty)
        If isMatch Then
            CurRec = VariantType.Empty
            AddMode = VariantType.Empty
            mQuery = "Select * From HMRecMast where receiptno='" & Replace(receiptno.Text, "'", "''") & "' "
            dt = getdata(dsnCompType, dsnCompStr, mQuery)
            isMatch = dt.Rows.Count >= 1
            If isMatch Then CurRec = VariantType.Null
        End If
        RefrForm()
        ActiForm()
    End Sub

End Class
