' Turns module counts entered in a modal dialog into one RPC byte size, the larger of total input
' and total output bytes. Get_RPC_Config reopens the dialog until the size is within the caller's
' limit or is still -1, then returns it; RPCBytesConfig exposes the same field.
Option Explicit On 

Public Class frmRPCConfiguration

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

    ''' <summary>
    ''' -1 means OK never accepted a size, so Get_RPC_Config stops and returns -1.
    ''' </summary>
    Dim MaxRPCBytes As Integer = -1
    Dim FTC, SRI4, SRO4, DPR, QPR As String
    Dim Input As Integer = 0
    Dim Output As Integer = 0
    Dim frmComplete As Boolean = False

    Public ReadOnly Property RPCBytesConfig() As Integer
        Get
            Return MaxRPCBytes
        End Get
    End Property

    Public Function Get_RPC_Config(ByVal Max_Input_Output_Bytes As Integer) As Integer
        Dim Complete As Boolean = False
        Do Until Complete = True
            ' ShowDialog blocks until OK_Click or Cancel_Click sets DialogResult, so each pass is
            ' one dialog session.
            Me.ShowDialog()
            If MaxRPCBytes <> -1 Then
                'Check that RPC parameters entered are valid
                If 0 < MaxRPCBytes And MaxRPCBytes <= Max_Input_Output_Bytes Then
                    Complete = True
                Else
                    MessageBox.Show("Invalid RPC Configuration." & ControlChars.CrLf & ControlChars.CrLf & _
                     "You must select between 1 and " & Max_Input_Output_Bytes & " bytes of Input or Output Modules", mrcc)
                    Input = 0
                    Output = 0
                    ' The reset value is checked again on the next pass, after the dialog closes.
                    MaxRPCBytes = Data.MaxRPCBytes
                End If
            Else
                Complete = True
            End If
        Loop
        Return MaxRPCBytes
    End Function

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Try
            Input = 0
            Output = 0
            ' Empty boxes count as zero. Text that is no whole number throws and is caught below.
            If num_SRI4.Text <> "" Then Input += 4 * Integer.Parse(num_SRI4.Text)
            If num_FTC.Text <> "" Then Input += Integer.Parse(num_FTC.Text)
            If num_SRO4.Text <> "" Then Output += 4 * Integer.Parse(num_SRO4.Text)
            If num_DPR.Text <> "" Then Output += Integer.Parse(num_DPR.Text)
            If num_QPR.Text <> "" Then Output += Integer.Parse(num_QPR.Text)
            ' Example: SRI4=2 and FTC=3 give Input 11; SRO4=1, DPR=2 and QPR=0 give Output 6;
            ' MaxRPCBytes becomes 11.
            If Input > Output Then
                MaxRPCBytes = Input
            Else
                MaxRPCBytes = Output
            End If
            frmComplete = True
            ' Reached only after every parse succeeds, so bad text leaves the dialog open and
            ' MaxRPCBytes unchanged.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show("You must enter whole numbers only", mrcc, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
