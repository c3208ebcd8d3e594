Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the form as the host example does, against the test database and the web stand-in that
''' scripts/run.sh starts, and answers the modal windows a job opens as a user would.
''' </summary>
Friend Module FormHost
    Friend ReadOnly WebData As String = If(Environment.GetEnvironmentVariable("HMREC_WEB_DATA"), "/tmp/hmrec-run/web")
    Friend ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private ReadOnly Answered As New HashSet(Of Form)
    Private WithEvents DialogTimer As Timer

    Sub New()
        DBFunctions.dsnCompStr = If(Environment.GetEnvironmentVariable("HMREC_DB"), "server=127.0.0.1;port=3307;database=hmrec;uid=hm;pwd=hm;SslMode=None")
        DBFunctions.sWebAddress = If(Environment.GetEnvironmentVariable("HMREC_WEB"), "http://127.0.0.1:8089/")
    End Sub

    ''' <summary>Empties every table and the stand-in's receipts, then adds the master data the jobs read.</summary>
    Friend Sub ResetData()
        For Each sTable In {"hmrecmast", "hmrectran", "hmpatients", "hmconsultants", "hmpaymodes", "hmservices", "hmsurgery", "hmsessions", "hmapp", "adsetup", "adcompany", "gltran", "gltranlink"}
            Sql("delete from " & sTable)
        Next
        Sql("insert into adsetup values (15, 2.5, '4321', 'PATRABLE', 'TESTINCM', 'SRBCODE')",
            "insert into adcompany values ('Test Clinic', 'NTN-1', 'SNTN-2')",
            "insert into hmpaymodes values ('ZK', 'ZAKAT', 0), ('ST', 'STAFF', 0), ('XX', 'OLD', 1)",
            "insert into hmsessions values ('MORNING', 0), ('EVENING', 0)",
            "insert into hmconsultants values (1, 'DR. AHMED', 'CONSINC1', 'PROCINC1', 0), (2, 'DR. SARA', 'CONSINC2', 'PROCINC2', 0)",
            "insert into hmsurgery values ('', '', 0), ('S01', 'CATARACT', 0)",
            "insert into hmservices values ('T01', 'VISUAL FIELD', 0), ('T02', 'OCT', 0)",
            "insert into hmpatients values (1001, 'ALI RAZA', '42101-1', '0300-1234567', '021-111', 0), (1002, 'FATIMA BIBI', '42201-2', '0321-7654321', '', 0)",
            "insert into hmapp values (501, 'ALI RAZA', 1001, 'DR. AHMED', 0), (502, 'FATIMA BIBI', 1002, 'DR. SARA', 0)")
        Directory.CreateDirectory(WebData)
        File.WriteAllText(Path.Combine(WebData, "appointments.json"),
            "[{""appid"":501,""mrno"":1001,""patientname"":""ALI RAZA"",""drname"":""DR. AHMED""},{""appid"":502,""mrno"":1002,""patientname"":""FATIMA BIBI"",""drname"":""DR. SARA""}]")
        File.Delete(Path.Combine(WebData, "receipts.json"))
        Messages.Clear()
        Answers.Clear()
        ' A WinForms timer ticks on the thread that made it, so each test makes its own. It runs
        ' from the start, so a window that opens before any answer is queued is closed too.
        If DialogTimer IsNot Nothing Then DialogTimer.Dispose()
        DialogTimer = New Timer With {.Interval = 50, .Enabled = True}
    End Sub

    Friend Sub Sql(ParamArray statements() As String)
        For Each sStatement In statements
            Assert.Equal("", Exec_SQL(dsnCompType, dsnCompStr, sStatement))
        Next
    End Sub

    Friend Function Rows(ByVal sQuery As String) As DataTable
        Return getdata(dsnCompType, dsnCompStr, sQuery)
    End Function

    ''' <summary>A query's rows, each as its values joined with "|".</summary>
    Friend Function Table(ByVal sQuery As String) As String()
        Return Rows(sQuery).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    ''' <summary>Fills the login context like the host example and shows the form, so its Load runs.</summary>
    Friend Function OpenForm(Optional ByVal sPara As String = "HMREC", Optional ByVal lAppId As Long = 0, Optional ByVal lMrNo As Long = 0, Optional ByVal sRights As String = "1111") As HMUpdtREC
        sUserId = "tester" : sAccess = sRights : sCompName = "Test Clinic" : sMenudesc = "Patient Receipts"
        sComponentPath = Path.GetDirectoryName(GetType(HMUpdtREC).Assembly.Location)
        sFormpara = sPara : sfindappid = lAppId : sFindMRNo = lMrNo
        Dim f As New HMUpdtREC
        f.Show()
        f.Activate()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Queues the answer to the next modal window. A window that opens with no answer queued is
    ''' closed and its text kept in Messages with the prefix "unexpected: ".
    ''' </summary>
    Friend Sub Answer(ByVal handler As Action(Of Form))
        Answers.Enqueue(handler)
    End Sub

    ''' <summary>Answers a message box with the button of that caption (OK, Yes, No).</summary>
    Friend Sub Press(ByVal sButton As String)
        Answer(Sub(f) Click(f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = sButton)))
    End Sub

    ''' <summary>Clicks a dialog's button; a box opened over another one leaves that one disabled, so it is enabled first.</summary>
    Private Sub Click(ByVal oButton As Button)
        oButton.FindForm().Enabled = True
        oButton.PerformClick()
    End Sub

    Private Sub DialogTimer_Tick(sender As Object, e As EventArgs) Handles DialogTimer.Tick
        ' Mono ignores Close on a window that is disabled or while another modal window is active;
        ' an answered window still shown is ended by its result instead, as its closing button does.
        For Each oShown In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso Answered.Contains(f)).ToList()
            oShown.DialogResult = DialogResult.Cancel
        Next
        Dim oDialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso Not Answered.Contains(f))
        If oDialog Is Nothing Then Exit Sub
        Answered.Add(oDialog)
        Dim oText As FieldInfo = oDialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim sText As String = If(oText Is Nothing, oDialog.GetType().Name, oText.GetValue(oDialog))
        If Answers.Count = 0 Then
            Messages.Add("unexpected: " & sText)
            Dim oButton As Button = oDialog.Controls.OfType(Of Button).FirstOrDefault()
            If oButton Is Nothing Then oDialog.Close() Else Click(oButton)
        Else
            Messages.Add(sText)
            Try
                Answers.Dequeue()(oDialog)
            Catch ex As Exception
                Messages.Add("error: " & ex.Message)
                oDialog.Close()
            End Try
        End If
    End Sub

    ''' <summary>A new receipt for the patient with the first consultant, a consultation and the first test's amount.</summary>
    Friend Sub EnterReceipt(ByVal f As HMUpdtREC, ByVal sMrNo As String, ByVal dConsultation As Double, ByVal dTest As Double)
        f.cmdNew.PerformClick()
        TypeInto(f.mrno, sMrNo, f.cnicno)
        f.drname.SelectedIndex = 0
        f.consultation.Text = dConsultation
        SetAmount(f, 0, dTest)
    End Sub

    ''' <summary>Edits the Amount cell of a row of the tests grid.</summary>
    Friend Sub SetAmount(ByVal f As HMUpdtREC, ByVal iRow As Integer, ByVal dAmount As Double)
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(iRow).Cells("amount")
        f.DataGridView1.BeginEdit(True)
        f.DataGridView1.EditingControl.Text = dAmount
        f.DataGridView1.EndEdit()
    End Sub

    ''' <summary>Double-clicks a grid cell: the grid raises CellDoubleClick as for the mouse.</summary>
    Friend Sub DoubleClick(ByVal oGrid As DataGridView, ByVal iRow As Integer)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oGrid, {New DataGridViewCellEventArgs(1, iRow)})
    End Sub

    ''' <summary>Answers the report viewer: keeps the report text it shows, then closes it.</summary>
    Friend Sub ReadReport(ByVal reports As List(Of String))
        Answer(Sub(w)
                   reports.Add(CType(w, ShowCrystal).CrystalReportViewer1.Controls(0).Text)
                   w.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' Runs the form's message loop, as the host's Application.Run does, with one step a tick; keys
    ''' sent with SendKeys are handled between steps. Returns whether the steps closed the form.
    ''' </summary>
    Friend Function RunSteps(ByVal f As HMUpdtREC, ParamArray steps() As Action) As Boolean
        Dim iStep As Integer = 0
        Dim oStepTimer As New Timer With {.Interval = 300}
        AddHandler oStepTimer.Tick, Sub()
                                        If iStep < steps.Length Then steps(iStep)() Else oStepTimer.Stop() : f.Close()
                                        iStep += 1
                                    End Sub
        oStepTimer.Start()
        Application.Run(f)
        oStepTimer.Dispose()
        Return iStep = steps.Length
    End Function

    ''' <summary>Presses a key in a control: the key-down message goes through the same processing as a typed one.</summary>
    Friend Sub PressKey(ByVal oControl As Control, ByVal key As Keys)
        Dim msg As Message = Message.Create(oControl.Handle, &H100, New IntPtr(key), IntPtr.Zero)
        oControl.PreProcessMessage(msg)
        Application.DoEvents()
    End Sub

    ''' <summary>Types text into a box as a user does: focus, text, then focus moves on.</summary>
    Friend Sub TypeInto(ByVal oBox As Control, ByVal sText As String, ByVal oNext As Control)
        oBox.Focus()
        Application.DoEvents()
        oBox.Text = sText
        oNext.Focus()
        Application.DoEvents()
    End Sub
End Module
