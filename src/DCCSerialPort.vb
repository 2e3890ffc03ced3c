' Platform adapter for the DCC Pocket Tester's port (DCCPocketTester.DCCPort): Mono's SerialPort
' never raises DataReceived and throws NotImplementedException on setting ReceivedBytesThreshold,
' both of which DCCPocketTester.vb relies on. Under Mono this class keeps the threshold and raises
' DataReceived from a reader thread whenever that many bytes are waiting, as .NET does on its own
' thread; under .NET it is the plain SerialPort.

''' <summary>
''' SerialPort whose DataReceived and ReceivedBytesThreshold also work under Mono.
''' </summary>
Public Class DCCSerialPort
    Inherits IO.Ports.SerialPort

    Private Shared ReadOnly OnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    Private threshold As Integer = 1
    Private opened As Integer

    Public Shadows Event DataReceived As IO.Ports.SerialDataReceivedEventHandler

    Public Sub New()
        AddHandler MyBase.DataReceived, AddressOf BaseDataReceived
    End Sub

    Private Sub BaseDataReceived(ByVal sender As Object, ByVal e As IO.Ports.SerialDataReceivedEventArgs)
        RaiseEvent DataReceived(Me, e)
    End Sub

    Public Shadows Property ReceivedBytesThreshold() As Integer
        Get
            If OnMono Then Return threshold
            Return MyBase.ReceivedBytesThreshold
        End Get
        Set(ByVal value As Integer)
            If OnMono Then threshold = value Else MyBase.ReceivedBytesThreshold = value
        End Set
    End Property

    Public Shadows Sub Open()
        MyBase.Open()
        If OnMono Then
            opened += 1
            Dim reader As New Threading.Thread(AddressOf Poll)
            reader.IsBackground = True
            reader.Start(opened)
        End If
    End Sub

    ''' <summary>
    ''' Runs until the port is closed or opened again (a newer reader takes over).
    ''' </summary>
    Private Sub Poll(ByVal run As Object)
        Dim waiting As Integer
        Do While CInt(run) = opened And IsOpen
            Try
                waiting = BytesToRead
            Catch
                Exit Do ' closed, or the far end hung up
            End Try
            If waiting >= threshold Then RaiseEvent DataReceived(Me, Nothing)
            Threading.Thread.Sleep(20)
        Loop
    End Sub

End Class
