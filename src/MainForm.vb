' Declares the state held by the main window: chart series with default scales, paired x and y
' queues for four plotted channels, menu items, the latest readings with their previous and
' display copies, averaging terms, and numbered command parameters with defaults. Most fields are
' Public, so other code in the program reads and changes them directly rather than through
' methods. Field initializers run in the order written, after the base Form is constructed and
' before the constructor body calls InitializeComponent. Dispose releases the components container
' and then always hands off to the base form.
Imports System.IO.Ports   'Declares usage of SerialPort commands
Imports System.Threading
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers for these labels be wired with Handles clauses, and Friend exposes
    ''' them to the rest of the assembly.
    ''' </summary>
    Friend WithEvents Diag1_Value As System.Windows.Forms.Label
    Friend WithEvents REF_Label As System.Windows.Forms.Label
    Friend WithEvents REF_MHz As System.Windows.Forms.Label
    Friend WithEvents REF_Value As System.Windows.Forms.Label

    ''' <summary>
    ''' Holds no writer until one is assigned, since the declaration only reserves the field.
    ''' </summary>
    Dim captureFile As StreamWriter
    Dim captureFileName As String = ""
    ''' <summary>
    ''' A relative file name, so it resolves against the process's current directory when opened.
    ''' </summary>
    Dim currentcapturefile As String = "logfile1.txt"  ' "logfile1.txt"
    ''' <summary>
    ''' Each Series starts empty, and the Range fields below hold matching default scales: 100 for
    ''' the heater, 10 for state and 5 for the other three.
    ''' </summary>
    Public PmodeSeries As New Series         'Set up the data series for the graph
    Public SmodeSeries As New Series
    Public ModeDifferenceSeries As New Series
    Public HeaterSeries As New Series
    Public PmodeRange As Double = 5          'Default Range
    Public SmodeRange As Double = 5
    Public ModeDifferenceRange As Double = 5
    Public HeaterRange As Double = 100
    Public StateRange As Double = 10
    Public fftSeries As New Series           'Set up the data series for the FFT graph
    Public fftSeries2 As New Series
    Public chartcounter As ULong
    ''' <summary>
    ''' Starts True, so whatever it tracks reads as finished before any FFT work has run.
    ''' </summary>
    Private FFTdone As Boolean = True

    ''' <summary>
    ''' Non-generic queues store items as Object, so numbers are boxed on Enqueue and must be
    ''' converted back after Dequeue. Each channel's x and y values sit in two separate queues, so
    ''' they stay aligned only if both are enqueued and dequeued together.
    ''' </summary>
    Public graphQueuexPmode As New System.Collections.Queue
    Public graphQueuexSmode As New System.Collections.Queue
    Public graphQueuexModeDifference As New System.Collections.Queue
    Public graphQueuexHeater As New System.Collections.Queue
    Public graphQueueyPmode As New System.Collections.Queue
    Public graphQueueySmode As New System.Collections.Queue
    Public graphQueueyModeDifference As New System.Collections.Queue
    Public graphQueueyHeater As New System.Collections.Queue

    Private menuItems As New List(Of MenuItem)
    ''' <summary>
    ''' The ampersand in each caption marks the following letter as that menu item's keyboard access
    ''' key.
    ''' </summary>
    Private myMenuItemfinish As New MenuItem("&Finish")
    Private myMenuItemLogFile As New MenuItem("&Open Log File")
    Private myMenuItemUSBPort As New MenuItem("&USB Port")
    Private myMenuItemCommand As New MenuItem("&Command")
    Private myMenuItemHelp As New MenuItem("&Help")
    Private myMenuItemInformation As New MenuItem("&Information")
    Private myMenuItemAbout As New MenuItem("&About")
    Private myMenuItemNew As New MenuItem("&New")
    Private myMenuItemUSBSubMenuCOMPorts As New MenuItem("&DummyText")
    Private mnuBar As New MainMenu()  'Create the main menu bar of the MDI parent
    ''' <summary>
    ''' Each name has its own As clause here, so each gets its own initializer.
    ''' </summary>
    Private spDrLine As String = "", spBuffer As String = ""
    ''' <summary>
    ''' A single As clause applies to every name before it, so all four adjustments are Double and
    ''' start at 0.
    ''' </summary>
    Public zeropmodeAdjustment, zerosmodeAdjustment, zeroModeDifferenceAdjustment, zeroheaterAdjustment As Double
    Public Pmode, PmodeToDisplay, PreviousPmodeToDisplay, Smode, SmodeToDisplay, PreviousSmodeToDisplay, ModeDifference As Double
    Public ModeDifferenceToDisplay, PreviousModeDifferenceToDisplay, ModeDifferenceValue, PreviousModeDifference As Double
    Public ModeDifferenceChangeSignFlag As Integer = 0    'Change sign flag is set to 1 if the modedifference changes sign
    Public ModeDifferenceColor As Integer = 0    'Color of the loop difference value displayed (=1 is it changes sign)
    Public Heater, HeaterToDisplay, PreviousHeaterToDisplay As Double
    Public State As Integer = -1              'Locker state
    Public PreviousState As Integer = -1
    Public DisplayState As Integer = -1           'Variable used to take State value and convert it to string to place on GUI
    Public PreviousDisplayState As Integer = -1           'Variable used to take State value and convert it to string to place on GUI
    Public LockTime As Integer = 0
    Public Lockflag As Integer = 0
    Public TotalTime As Integer = 0
    Public PreviousTotalTime As Integer = 0
    ''' <summary>
    ''' Each As clause covers only the names since the previous one, so iSecond is a Double set to
    ''' 0. iSpan and iLocked are TimeSpan values that default to zero length.
    ''' </summary>
    Private iSecond As Double = 0, iSpan As TimeSpan, iLocked As TimeSpan
    Public currentValue, previousValue As Double
    Public currentPmodeValue, previousPmodeValue, currentSmodeValue, previousSmodeValue, currentModeDifferenceValue, previousModeDifferenceValue, currentHeaterValue, previousHeaterValue As Double
    Private averagingValue As Double = 0
    Public displayValue, ValueToDisplay, PreviousValueToDisplay As Double
    Private DFTValueList As New List(Of Double)
    Private averagingFromPreviousPmode, averagingFromPreviousSmode, averagingFromPreviousModeDifference, averagingFromPreviousHeater As Double
    Public PmodeAverage, PreviousPmodeAverage, SmodeAverage, PreviousSmodeAverage As Double
    ''' <summary>
    ''' Must stay declared above graphCount and plotCount, because VB runs field initializers in
    ''' textual order and both copy 1024 from here. Moved below them, they would copy 0.
    ''' </summary>
    Public Dimension As Integer = 1024
    Public ModeDifferenceAverage, PreviousModeDifferenceAverage, HeaterAverage, PreviousHeaterAverage As Double
    Private averagingFromCurrentPmode, averagingFromCurrentSmode, averagingFromCurrentModeDifference, averagingFromCurrentHeater As Double
    Private DFTMax As Double = 0
    Public needsInitialZero As Integer = 0
    Private outerLoopCounter, innerLoopCounter As Integer
    Public DifferenceValue As Double = 0
    Public ErrorFlag As Integer = 0
    Public SuspendFlag As Integer = 0
    Private MeasCountCorrection As ULong = 0                            '24 bit correction required if overflow occurs
    Public PmodeCurrentValueCorrection As Double
    Public SmodeCurrentValueCorrection As Double
    Public ModeDifferenceCurrentValueCorrection As Double
    Public HeaterCurrentValueCorrection As Double
    ''' <summary>
    ''' The Integer-to-ULong conversion widens implicitly. Both counters take Dimension's value
    ''' once, at construction, and do not follow later changes to Dimension.
    ''' </summary>
    Private graphCount As ULong = Dimension
    Private plotCount As ULong = Dimension 'Set counter value
    Public SuspendPmodeCurrentValue, SuspendSmodeCurrentValue, SuspendModeDifferenceCurrentValue, SuspendHeaterCurrentValue As Double
    Public previousserialnumber As ULong = 0
    Private serialnumberdifference As ULong = 0
    Public Wavelength As Double = 632.991372
    Public counter As Double = 0
    Private simulatedData As String
    Public EDEnabled As Integer = 1
    ''' <summary>
    ''' Created unsignaled, so WaitOne on it blocks until Set is called. As a manual-reset event it
    ''' stays signaled after Set until Reset is called.
    ''' </summary>
    Private resetEvent As New ManualResetEvent(False)
    Public IgnoreCount As Integer = 0
    Private incomingData As String
    Private Capture_Flag As Integer = 0
    Private Capture_Enable As Integer = 0
    Private range As Double = 0
    Private ScrollRate As Integer = 1
    Public MFLoaded As Integer = 0
    Private heaterLEDLevel As Integer = 0
    Private axisSamples As Double = 0.0
    Private zero As Double = 0.0
    Private ClearCounter As Integer = 0           'Clears graph when = 0
    Private DP32COMCounts As Integer = 0
    Private DP32PRCCounts As Integer = 0
    Private LowSpeedCode As Integer = 0
    Private LowSpeedData As Integer = 0
    Private FirmwareVersion As Integer = 0
    Private FirmwareVersionSet As Integer = 0
    Private SampleFrequency As Double = 61.25
    Private SamplePeriod As Double = 1638.4
    Private SimulationSamples As Integer = 15
    Dim buildRevision As String
    Private parts() As String
    Private build As Integer = 0
    Private revision As Integer = 0
    Private dateTimeOfBuild As String
    Public Diagnostic1Value, PreviousDiagnostic1Value, Diagnostic2Value, PreviousDiagnostic2Value, Diagnostic3Value, PreviousDiagnostic3Value, Diagnostic4Value, PreviousDiagnostic4Value As Double
    Public ParametersHaveChanged As Integer = 0
    Public LCBDataReadyFlag As Integer = 0
    Public CommandState As Integer = 0
    Public CommandStateHold As Integer = 0
    Public PModeMin As Integer = 0
    Public SModeMin As Integer = 0
    Public PModeMax As Integer = 1023
    Public SModeMax As Integer = 1023
    ''' <summary>
    ''' Only the Max values carry the = 5 initializer, so PModeMinValue and SModeMinValue start at
    ''' 0.
    ''' </summary>
    Public PModeMinValue As Double, SModeMinValue As Double, PModeMaxValue As Double = 5, SModeMaxValue As Double = 5
    ''' <summary>
    ''' Duration0 to Duration7 and HeaterValue0 to HeaterValue7 form eight numbered pairs of
    ''' defaults, and the heater defaults here are 0, 127 or 255.
    ''' </summary>
    Public Duration0 As Integer = 1200
    Public Duration1 As Integer = 1800
    Public Duration2 As Integer = 300
    Public Duration3 As Integer = 200
    Public Duration4 As Integer = 150
    Public Duration5 As Integer = 3000
    Public Duration6 As Integer = 3600
    Public Duration7 As Integer = 1200
    Public HeaterValue0 As Integer = 0
    Public HeaterValue1 As Integer = 255
    Public HeaterValue2 As Integer = 255
    Public HeaterValue3 As Integer = 127
    Public HeaterValue4 As Integer = 0
    Public HeaterValue5 As Integer = 127
    Public HeaterValue6 As Integer = 0
    Public HeaterValue7 As Integer = 0
    Public Control_Register As Integer = 0
    Public ModePeriod As Integer = 140
    Public LockingTolerance As Integer = 16
    Public ReLockCount As Integer = 1
    Public HeaterDrive As Integer = 0
    Public ProportionalGain As Integer = 10
    Public IntegralGain As Integer = 10
    Public DifferentialGain As Integer = 0
    Public Offset As Integer = 0
    Public Intensity As Integer = 511
    Public OffsetValue As Double = 0
    Public IntensityValue As Double = 2.5
    Public Spare0 As Integer = 0
    Public Spare1 As Integer = 0
    ''' <summary>
    ''' The Hold fields keep a default snapshot. Param1 spans 1 to 600, holds 120 and is shown,
    ''' while Param2 spans 0 to 10, holds 0 and is hidden.
    ''' </summary>
    Public CommandStateSelectHold As String = "Startup"
    Public Param1LabelTextHold As String = "Time Out"
    Public Param1LabelVisibleHold As Boolean = True
    Public Param1MinimumHold As Integer = 1
    Public Param1MaximumHold As Integer = 600
    Public Param1ValueHold As Integer = 120
    Public param1VisibleHold As Boolean = True
    Public Param1sVisibleHold As Boolean = True
    Public Param2LabelTextHold As String = ""
    Public Param2LabelVisibleHold As Boolean = False
    Public Param2MinimumHold As Integer = 0
    Public Param2MaximumHold As Integer = 10
    Public Param2ValueHold As Integer = 0
    Public param2VisibleHold As Boolean = False
    Public Param2sVisibleHold As Boolean = False
    Public Control_RegisterHold As Integer = 0
    Public DiagnosticReadouts As Boolean = False
    Public CommandLoaded As Integer = 0
    Public CommandClosing As Integer = 0
    ''' <summary>
    ''' VB declares the upper bound rather than the length, so LCB holds 33 elements indexed 0 to
    ''' 32.
    ''' </summary>
    Public LCB(32) As Integer
    Private REFCount As Integer = 0
    Private PreviousREFCount As Integer = 0
    Private ZeemanFlag As Boolean = False
    Private StateCommand As Integer = -1
    Private DurationCommand As Integer = -1
    Private LockValidCommand As Integer = -1
    Public labelx As Integer = 0

    ''' <summary>
    ''' By the time InitializeComponent runs, the field initializers above have already created the
    ''' series, queues and menu items, so designer code can use them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing the container releases the components registered in it. The check skips this
        ' on the finalizer path, where disposing is False, and when the container was never
        ' created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called in every case, so the base form releases its own resources whether or not the
        ' container was disposed.
        MyBase.Dispose(disposing)
    End Sub

End Class
