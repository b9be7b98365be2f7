' Builds the form, releases its designer components on disposal, and holds per-form state:
' connection and option flags plus one EventHandler delegate per reader reply method. Field
' initializers run after the base constructor and before InitializeComponent, so every flag and
' delegate already exists when designer code runs. Each delegate is created once per form, so all
' uses of a field refer to the same object.
Imports System.Runtime.InteropServices

Imports InTheHand.Net
Imports InTheHand.Net.Bluetooth
Imports InTheHand.Net.Sockets

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, so the managed component
            ' list is left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Variables to flag when reader is connected/disconnected.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Dim m_fReaderConnected As Boolean = False


    'Handle Bluetooth connection
    Dim m_evBluetoothConnectedEventHandler As New EventHandler(AddressOf BluetoothConnectedEventHander)
    ''' <summary>
    ''' Starts False, like m_fReaderConnected, so a new form begins with no reader link recorded.
    ''' </summary>
    Dim m_fBluetoothJustConnected As Boolean = False

    'Handlers 

    Dim m_evSetAntennaReply As New EventHandler(AddressOf SetAntennaReply)

    ''' <summary>
    ''' Several operations have handlers for more than one version, such as EPC writes under Version
    ''' 1 and Version 3, so the field chosen decides which reply method runs.
    ''' </summary>
    Dim m_evReadTagIDReply As New EventHandler(AddressOf ReadTagIDReply)
    Dim m_evWriteEPCVersion1Reply As New EventHandler(AddressOf WriteEPCVersion1Reply)

    Dim m_evReadWordBlockVersion1Reply As New EventHandler(AddressOf ReadWordBlockVersion1Reply)
    Dim m_evWriteWordBlockVersion1Reply As New EventHandler(AddressOf WriteWordBlockVersion1Reply)

    Dim m_evReadDataVersion2Reply As New EventHandler(AddressOf ReadDataVersion2Reply)
    Dim m_evWriteDataVersion2Reply As New EventHandler(AddressOf WriteDataVersion2Reply)

    Dim m_evGetOutputPowerReply As New EventHandler(AddressOf GetOutputPowerReply)
    Dim m_evSetOutputPowerReply As New EventHandler(AddressOf SetOutputPowerReply)

    Dim m_evGetGPIOVersion2Reply As New EventHandler(AddressOf GetGPIOVersion2Reply)
    Dim m_evSetGPIOVersion1Reply As New EventHandler(AddressOf SetGPIOVersion1Reply)
    Dim m_evSetGPIOVersion2Reply As New EventHandler(AddressOf SetGPIOVersion2Reply)

    Dim m_evSetAntennaMultiplexVersion3Reply As New EventHandler(AddressOf SetAntennaMultiplexVersion3Reply)

    Dim m_evGetEASVersion3Reply As New EventHandler(AddressOf GetEASVersion3Reply)
    Dim m_evSetEASVersion3Reply As New EventHandler(AddressOf SetEASVersion3Reply)

    Dim m_evWriteEPCVersion3Reply As New EventHandler(AddressOf WriteEPCVersion3Reply)

    Dim m_evReadDataVersion3Reply As New EventHandler(AddressOf ReadDataVersion3Reply)
    Dim m_evWriteDataVersion3Reply As New EventHandler(AddressOf WriteDataVersion3Reply)

    Dim m_evVersion3GeneralError As New EventHandler(AddressOf Version3GeneralError)

    Dim m_fUseContinuousTimer As Boolean = True  'Changed by RS232 & Bluetooth Preferences Tab.

    'Allows EPC to use Version 2 message for write
    Public m_fUseVersion2WriteDataforEPC As Boolean = False


End Class
