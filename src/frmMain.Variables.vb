Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' InitializeComponent must run before any control field below is used, because until then
    ''' every one of them is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component list is released only on the explicit Dispose path; on the finalizer path
        ' those objects may already be gone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Always called, whatever the value of disposing, so the base form still releases its
        ' window handle.
        MyBase.Dispose(disposing)
    End Sub

#End Region

    '***Form-level variables:
    'Rcv Buffer:
    Private RcvBuffer(RCV_BUFFER_SIZE) As Char                 'Rcv buffer (incoming characters are placed here)
    ''' <summary>
    ''' VB array bounds are inclusive, so RcvBuffer has 1025 slots and any valid read or write index
    ''' lies from 0 to 1024.
    ''' </summary>
    Private RcvRdPointer As Integer = 0             'Points to next char to be read from rcv buffer
    Private RcvWrPointer As Integer = 0             'Points to next free spot in rcv buffer
    'Variables used to answer commands:
    Private bInputIsOn(NUM_INPUTS) As Boolean
    ''' <summary>
    ''' Same inclusive-bound rule: 17 elements, indices 0 to 16. The elements stay Nothing until a
    ''' Relay is assigned to each.
    ''' </summary>
    Private relRelays(NUM_RELAYS) As Relay
    Private nSerPort As Integer = 1
    '***Form-level variables for File Operations:
    Friend nAtStartup As Integer = 1             'At startup: 1 reads the pRex, 2 loads the last file, 3 starts blank
    Friend sLastFile As String = ""                 'Name of last file opened or saved
    Friend bIsFileSaved As Boolean = False          'False if the currently open dataset has changes that haven't yet been saved

End Class
