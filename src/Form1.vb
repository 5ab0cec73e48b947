Imports System.Drawing
Imports System.Windows.Forms

Public Class Form1

   ''' <summary>
   ''' Each character's Actor is held in party.chara_state, indexed by character number; every
   ''' object below gets this same party, and Form1_Load fills it in.
   ''' </summary>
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
   ''' <summary>
   ''' The grid cell of the latest click, found by integer-dividing the pixel position by the tile
   ''' size.
   ''' </summary>
   Dim clickx, clicky As Integer

  Public Sub New()
     InitializeComponent()
     AddHandler MyBase.Load, AddressOf Form1_Load
     AddHandler PictureBox1.Click, AddressOf PictureBox1_Click
  End Sub

  Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs)
     ' HP, Speed, Strong, Defend, move, p_x, p_y: party 0 to 2, then ゴンスケ (chara 5)
     Dim st(,) As Integer = {{30, 12, 9, 3, 4, 3, 12}, {25, 10, 7, 2, 5, 6, 13}, {35, 8, 6, 5, 3, 9, 12}, {60, 9, 10, 2, 3, 7, 3}}
     ' Maps row i of st to a character number, so row 3 fills character 5.
     Dim c() As Integer = {0, 1, 2, 5}
     Dim i As Integer
     party.member_num = 3
     party.enemy_num = 1
     For i = 0 To 3
        With party.chara_state(c(i))
           .M_HP = st(i, 0)
           .HP = .M_HP
           .Speed = st(i, 1)
           .Strong = st(i, 2)
           .Defend = st(i, 3)
           .move = st(i, 4)
           .p_x = st(i, 5)
           .p_y = st(i, 6)
           .exists = True
           ' The cell records that it is occupied and by whom, which the click handler reads to
           ' allow moves and find attack targets.
           drawings(.p_x, .p_y).actor_on = True
           drawings(.p_x, .p_y).chara_number = c(i)
        End With
     Next
     Mon1_HP.Text = party.chara_state(5).HP

     battle.turn_WHO()
     battle_tables.battle_table()
     ' With battle_on set and comm_on cleared, the first click is treated as a move and number
     ' keys are ignored.
     TT.battle_on = True
     TT.comm_on = False
  End Sub

  ''' <summary>
  ''' A click moves the member whose move is awaited, or picks the enemy that key 2 attacks.
  ''' </summary>
  Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
     mouse_p = PictureBox1.PointToClient(Control.MousePosition)
     clickx = mouse_p.X \ Drawing.tip_size
     clicky = mouse_p.Y \ Drawing.tip_size
     ' The grid is 16 by 16 cells, so clicks past cell 15 on either axis are dropped.
     If Not battle.battle_on Or clickx > 15 Or clicky > 15 Then Return
     Dim member As Actor = party.chara_state(battle.turn_chara)
     Dim tip As Battle_Tip = drawings(clickx, clicky)

     If TT.battle_on Then
        ' The target cell must pass active_area_OK and be empty or already hold the moving member.
        If battle.active_area_OK(clickx, clicky) And (Not tip.actor_on Or tip.chara_number = battle.turn_chara) Then
           drawings(member.p_x, member.p_y).actor_on = False
           member.p_x = clickx
           member.p_y = clicky
           tip.actor_on = True
           tip.chara_number = battle.turn_chara
           ' Clears every cell's move flag once the move is done.
           For x As Integer = 0 To 15
              For y As Integer = 0 To 15
                 drawings(x, y).actor_move_enable = False
              Next
           Next
           TT.battle_on = False
           TT.comm_on = True
        End If
     ElseIf commands.attack_select_on Then
        ' One click uses up the target selection, whether or not it hits.
        commands.attack_select_on = False
        ' The target must hold a character numbered 5 or more and be orthogonally adjacent. From
        ' (3,12), clicking (3,13) gives 0+1=1 and attacks, but the diagonal (4,13) gives 1+1=2 and
        ' is refused.
        If tip.actor_on And tip.chara_number >= 5 And Math.Abs(clickx - member.p_x) + Math.Abs(clicky - member.p_y) = 1 Then
           Party_actions.Attack(battle.turn_chara, tip.chara_number)
           Mon1_HP.Text = party.chara_state(5).HP
           Mon1_HP.Refresh()
           commands.command_select(1)
        Else
           ' An invalid target reopens the command menu so another key can be chosen.
           TT.comm_on = True
        End If
     End If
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
        ' The key number goes to command_select, and comm_on is cleared so further keys do nothing
        ' until a click sets it again.
        commands.command_select(1)
        TT.comm_on = False
      ElseIf e.KeyCode = Keys.D2 Then
        commands.command_select(2)
        TT.comm_on = False
      End If
    End If
  End Sub


End Class
