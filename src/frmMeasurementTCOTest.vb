' Declares the form's controls, a set of four-slot arrays of per-slot settings and the Boolean
' flags that track connection, activity and cancellation, and supplies the construction and
' disposal a Windows Forms form needs. The constructor runs the base Form constructor and then
' InitializeComponent, so work that touches the control fields belongs after that call. Dispose
' releases the components container before passing control to the base Form. The WithEvents
' declarations let handlers bind to these controls through Handles clauses, and assigning a new
' object to such a field moves those bindings to it.
Partial Friend Class frmMeasurementTCOTest
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Fixed text equal to the class name; renaming the class does not update it.
    ''' </summary>
    Const ModuleName As String = "frmMeasurementTCOTest"
    ''' <summary>
    ''' Upper bound 3 gives four elements, indices 0 to 3, all False at start, matching the bounds
    ''' of the Integer arrays below.
    ''' </summary>
    Private InputOK As Boolean() = New Boolean(3) {}

    ''' <summary>
    ''' These seven arrays share upper bound 3, so an index valid in one is valid in all; each
    ''' element starts at 0.
    ''' </summary>
    Private ScreenType As Integer() = New Integer(3) {}
    Private IntSysType As Integer() = New Integer(3) {}
    Private ExtSysType As Integer() = New Integer(3) {}
    Private ChipType As Integer() = New Integer(3) {}
    Private IntClockFrequ As Integer() = New Integer(3) {}
    Private ExtClockFrequ As Integer() = New Integer(3) {}
    Private IntEdgeMode As Integer() = New Integer(3) {}

    ''' <summary>
    ''' Upper bound 57 gives 58 elements, indices 0 to 57, each holding the default Date value until
    ''' assigned.
    ''' </summary>
    Private TestTimeDateArray As Date() = New Date(57) {}

    Private WithEvents btnStartSeq As System.Windows.Forms.Button
    Private Resend As Boolean
    Private Busy As Boolean
    Private Connected As Boolean
    Private TimerBusy As Boolean
    Private Cancelled As Boolean
    Private DataChanged As Boolean
    ''' <summary>
    ''' Upper bound 19 gives 20 flags, indices 0 to 19, all False at start.
    ''' </summary>
    Private LoadGridOK As Boolean() = New Boolean(19) {}
    Private WithEvents PDocMeas As System.Drawing.Printing.PrintDocument
    Private WithEvents PDialogMeas As System.Windows.Forms.PrintDialog
    Private WithEvents btnPrintout As System.Windows.Forms.Button
    Private WithEvents lblApplicant As System.Windows.Forms.Label
    Private WithEvents lblDate As System.Windows.Forms.Label
    Private WithEvents MeasDateTimePicker As System.Windows.Forms.DateTimePicker
    Private WithEvents tbxApplicant As System.Windows.Forms.TextBox

    Private WithEvents tbxTestInstrument_2 As System.Windows.Forms.TextBox
    Private WithEvents tbxOpConditions_2 As System.Windows.Forms.TextBox
    Private WithEvents tbxOpConditions_3 As System.Windows.Forms.TextBox
    Private WithEvents tbxComment_2 As System.Windows.Forms.TextBox
    Private WithEvents tbxComment_3 As System.Windows.Forms.TextBox
    Private WithEvents tabGrids As System.Windows.Forms.TabControl
    Private WithEvents TabPageMFM As System.Windows.Forms.TabPage
    Private WithEvents TabPageEFM As System.Windows.Forms.TabPage
    Private WithEvents dgridMFMResults As System.Windows.Forms.DataGridView
    Private WithEvents dgridEFMResults As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' A SerialPort raises its DataReceived event on a worker thread, not on the UI thread where
    ''' the two Forms timers tick.
    ''' </summary>
    Private WithEvents SerialPortEFM As System.IO.Ports.SerialPort
    Private ReceivedText As String
    Private ReadByteEFM As Byte
    Friend WithEvents TabPageEP As System.Windows.Forms.TabPage
    Private WithEvents dgridEPResults As System.Windows.Forms.DataGridView
    Private MeasAllExec As Boolean
    Friend WithEvents tbxMeasObjectScreenSize As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectScreenSize As System.Windows.Forms.Label
    Friend WithEvents lblInch As System.Windows.Forms.Label
    Private CurrChipType As Integer
    ''' <summary>
    ''' These five arrays have four elements each, so their indices line up with the per-slot
    ''' Integer arrays above.
    ''' </summary>
    Private DistincChipTypeIndex As Integer() = New Integer(3) {}
    Private DistincChipTypeState As Boolean() = New Boolean(3) {}
    Private DistincChipTypeMFM As Boolean() = New Boolean(3) {}
    Private DistincChipTypeEFM As Boolean() = New Boolean(3) {}
    Private DistincChipTypeEP As Boolean() = New Boolean(3) {}
    Private MFMCheck As Boolean
    Private EFMCheck As Boolean
    Private EPCheck As Boolean
    Private AbortMeas As Boolean
    Private DisplayGrid As Integer
    Private UsedScreens As Boolean
    Friend WithEvents gbxTurnTableRotation As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnManual As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents gbxScreenPosition As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnUpsideDown As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnNormal As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A Forms timer raises Tick on the UI thread, so its handler never runs at the same moment as
    ''' another UI event handler.
    ''' </summary>
    Friend WithEvents tmrUSB_4761 As System.Windows.Forms.Timer
    Friend WithEvents lblStatus_2 As System.Windows.Forms.Label
    Friend WithEvents lblStatus_3 As System.Windows.Forms.Label
    Private cmdMeasAll As Boolean
    Private cmdClose As Boolean

    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call, so the components container is left
        ' alone when the object is being finalized.
        If Disposing Then
            ' The container can be Nothing when no component needed one, and calling Dispose on it
            ' then would throw.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs whether or not Disposing is True, so the base Form still releases its own resources
        ' and child controls.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents tbxDescription As System.Windows.Forms.TextBox
    Friend WithEvents gbxMeasObject As System.Windows.Forms.GroupBox
    Friend WithEvents tbxMeasObjectBrand As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectBrand As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectSerialNo As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectSerialNo As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectModel As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectModel As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectType As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectType As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectComment As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectComment As System.Windows.Forms.Label
    Friend WithEvents tbxMeasObjectElData As System.Windows.Forms.TextBox
    Friend WithEvents lblMeasObjectElData As System.Windows.Forms.Label
    Friend WithEvents tbxOperator As System.Windows.Forms.TextBox
    Friend WithEvents lblOperator As System.Windows.Forms.Label
    Friend WithEvents tbxTestInstrument_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblTestInstrument As System.Windows.Forms.Label
    Friend WithEvents tbxOpConditions_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblOpConditions As System.Windows.Forms.Label
    Friend WithEvents tbxComment_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents tmrCommunication As System.Windows.Forms.Timer
    Friend WithEvents lblStatus_1 As System.Windows.Forms.Label
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents btnSpectrum As System.Windows.Forms.Button
    Friend WithEvents btnReport As System.Windows.Forms.Button
    Friend WithEvents btnSingleMeas As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
