Imports System.Drawing
Imports System.Windows.Forms

Public Class Form1

   Dim party As New Party
   Dim mouse_p As Point '　当たり判定用に使用
   Dim drawings As New Drawing(party)
   Dim Party_actions As New Party_Action(party)
   Dim TT As New Turn_Table
   ''' <summary>
   ''' Initializers run top to bottom, so party, drawings and TT must be declared before the objects
   ''' given them.
   ''' </summary>
   Dim battle As New Battle(party, drawings, TT)
  Dim commands As New Command_table(party, TT, drawings, battle)
   Dim battle_tables As New Battle_table(party, drawings, battle, TT)
   Dim get_key As New Get_Key
   Dim clickx, clicky As Integer

  Public Sub New()
     InitializeComponent()
     AddHandler MyBase.Load, AddressOf Form1_Load
     AddHandler PictureBox1.Click, AddressOf PictureBox1_Click
  End Sub

  <STAThread()> Shared Sub Main()
     System.Windows.Forms.Application.Run(New Form1)
  End Sub
   Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

      Me.drawings.Draw_Graphics(e.Graphics)
      ' Requests another paint each time, keeping the grid redrawn.
      PictureBox1.Invalidate()

   End Sub

  Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown


    ' Keys count only while the command menu is open; 1 and 2 close it.
    If TT.comm_on = True Then
      If e.KeyCode = Keys.D1 Then
        commands.command_select(1)
        TT.comm_on = False
      ElseIf e.KeyCode = Keys.D2 Then
        commands.command_select(2)
        TT.comm_on = False
      End If
    End If
  End Sub


End Class
