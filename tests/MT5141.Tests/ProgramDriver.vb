Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program through its Sub Main, on a thread of its own, and takes the steps one after
''' another from a timer while the program's screens (modal ones too) are open. A step returns
''' True when it is done; it is called again on the next tick until it is. A step whose action
''' opens a modal screen counts as done once the timer ticks inside that screen, so the next
''' steps work on it.
''' </summary>
Public Module ProgramDriver

    ''' <summary>
    ''' A test run starts without settings files beside the test host: the first start writes them
    ''' with their defaults.
    ''' </summary>
    Sub New()
        If Directory.Exists(Path.Combine(AppPath, "INI")) Then Directory.Delete(Path.Combine(AppPath, "INI"), True)
    End Sub

    Public ReadOnly Property AppPath As String
        Get
            Return System.Windows.Forms.Application.StartupPath
        End Get
    End Property

    Public ReadOnly Property DefinitionFile As String
        Get
            Return Path.Combine(AppPath, "INI", "MT5141_商品売上在庫問合せ.xml")
        End Get
    End Property

    ''' <summary>
    ''' The program's shared state as at a new start (the program drops it when it closes).
    ''' </summary>
    Public Sub ResetProgram()
        gdtbMain = New DataTable : gdtbSub_Kin = New DataTable : gdtbSub_Suu = New DataTable
        gdtbTenpo_kin = New DataTable : gdtbSyohn_Sub = New DataTable
        gdtbEos_Sub = New DataTable : gdtbBumon_Sub = New DataTable
        mcnnMate = New Npgsql.NpgsqlConnection
        gobjCommDB = New clsCommDB.mclsCommDB
        gobjTenpo = New clsTenpo.mclsTenpo : gobjDbnri = New clsDbnri.mclsDbnri
        gobjBunri = New clsBunri.mclsBunri : gobjBumon = New clsBumon.mclsBumon
        gobjTanto = New clsTanto.mclsTanto : gobjSiire = New clsSiire.mclsSiire
        gobjMaker = New clsMaker.mclsMaker : gobjSyohn = New clsSyohn.mclsSyohn
        gobjKmf = New clsKmf.mclsKmf : gobjClass = New clsClass.mclsClass
        gobjSNAME = New clsSNAME.mclsSNAME : gobjEoscd = New clsEoscd.mclsEoscd
        gobjRegmf = New clsRegmf.mclsRegmf : gobjSystm = New clsSystm.mclsSystm
        gobj日付管理 = New cls共通.mCls日付管理
        gFrmMs_Get = New FrmMs_Get.mFrmMs_Get
        gFrm集計明細 = New Frm集計明細.mFrm集計明細
        gFrmプリント範囲 = New Frmプリント範囲.mFrmプリント範囲
        gFrm問合せ表示 = New FrmMT5141_表示
        gFrm店舗別表示 = New FrmMT5141_店舗別
    End Sub

    ''' <summary>
    ''' Starts the program with fresh state and takes the steps; fails when they are not all done
    ''' within the time, or when the program is still open after the last one.
    ''' </summary>
    Public Sub RunProgram(ByVal ParamArray steps() As Func(Of Boolean))
        Dim failure As Exception = Nothing
        Dim intStep As Integer = 0
        Dim intRunning As Integer = -1
        Dim t As New Thread(
            Sub()
                Try
                    ResetProgram()
                    ' Steps run from the message loop, not inside the timer's tick, so the timer
                    ' goes on ticking while a step's modal screen is open.
                    Dim ctlPost As New Control
                    ctlPost.CreateControl()
                    Dim blnPosted As Boolean = False
                    Dim tmr As New System.Windows.Forms.Timer With {.Interval = 100}
                    Dim dtmLimit As Date = Now.AddSeconds(60)
                    Dim runStep As Action =
                        Sub()
                            blnPosted = False
                            Dim k As Integer = intStep
                            Dim intOuter As Integer = intRunning
                            intRunning = k
                            Try
                                If steps(k)() AndAlso intStep = k Then intStep = k + 1
                            Catch ex As Exception
                                tmr.Stop()
                                failure = ex
                                CloseAll()
                            Finally
                                intRunning = intOuter
                            End Try
                        End Sub
                    AddHandler tmr.Tick,
                        Sub()
                            If Now > dtmLimit Then
                                tmr.Stop()
                                failure = New TimeoutException("step " & intStep & " was not done in time")
                                CloseAll()
                                Return
                            End If
                            If blnPosted Then Return
                            If intRunning = intStep Then intStep += 1
                            If intStep >= steps.Length Then Return
                            blnPosted = True
                            ctlPost.BeginInvoke(runStep)
                        End Sub
                    tmr.Start()
                    Main()
                    tmr.Stop()
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(TimeSpan.FromSeconds(90)) Then Throw New TimeoutException("the program did not end")
        If failure IsNot Nothing Then Throw New Exception("program run failed at step " & intStep, failure)
        Assert.Equal(steps.Length, intStep)
    End Sub

    Private Sub CloseAll()
        For Each frm As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Reverse.ToList
            frm.Close()
        Next
    End Sub

    ''' <summary>
    ''' The open form of the given type that is shown, or Nothing.
    ''' </summary>
    Public Function Shown(Of T As Form)() As T
        Return System.Windows.Forms.Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Presses a key on a form as the keyboard does (KeyDown, with the form's key preview).
    ''' </summary>
    Public Sub PressKey(ByVal frm As Control, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>
    ''' A step that waits for a message box, hands its text on and closes it.
    ''' </summary>
    Public Function AnswerMessage(ByVal onText As Action(Of String), Optional ByVal result As DialogResult = DialogResult.OK) As Func(Of Boolean)
        Return Function()
                   Dim box As Form = System.Windows.Forms.Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible)
                   If box Is Nothing Then Return False
                   Dim fld As FieldInfo = box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                   onText(CStr(fld.GetValue(box)))
                   box.DialogResult = result
                   Return True
               End Function
    End Function

End Module
