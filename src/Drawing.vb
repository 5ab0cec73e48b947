''' <summary>
''' Owns the 16 by 16 grid of Battle_Tip objects that Battle reads and writes through the default
''' indexer, and paints it. Each tile is filled by its occupant or its reach mark, then outlined in
''' gray. Tile (x, y) starts at pixel x times 37, y times 37.
''' </summary>
Public Class Drawing

  Dim tipstate(15, 15) As Battle_Tip '数字は仮定数必要によって書き換え
  Dim partys As New Party

  Public Sub New(ByVal party As Party)
    partys = party

    Dim x, y As Integer

    For x = 0 To 15
      For y = 0 To 15
        tipstate(x, y) = New Battle_Tip
      Next
    Next

  End Sub

  Public Const tip_size As Integer = 37 '1マスの大きさ、Form1のクリックも使う

  ''' <summary>
  ''' Draws the grid, the reach marks, the party in blue and the enemies in red.
  ''' </summary>
  Public Sub Draw_Graphics(ByVal g As Graphics)
    Dim x, y As Integer
    For x = 0 To 15
      For y = 0 To 15
        ' Occupant indices 0 to 4 are party members, and an occupied tile hides any reach mark.
        If tipstate(x, y).actor_on And tipstate(x, y).chara_number <= 4 Then
          g.FillRectangle(Brushes.RoyalBlue, x * tip_size, y * tip_size, tip_size, tip_size)
        ElseIf tipstate(x, y).actor_on Then
          g.FillRectangle(Brushes.Red, x * tip_size, y * tip_size, tip_size, tip_size)
        ElseIf tipstate(x, y).actor_move_enable Then
          g.FillRectangle(Brushes.DarkGreen, x * tip_size, y * tip_size, tip_size, tip_size)
        End If
        ' The outline is drawn after the fill so it stays visible; tile (2,3) spans pixels 74 to
        ' 111 across and 111 to 148 down.
        g.DrawRectangle(Pens.Gray, x * tip_size, y * tip_size, tip_size, tip_size)
      Next
    Next
  End Sub

  Public Sub battle_drawing()


  End Sub
  Default Public Property Tip_State(ByVal x As Integer, ByVal y As Integer) As Battle_Tip

    Get
      Return tipstate(x, y)
    End Get

    Set(ByVal Value As Battle_Tip)
      tipstate(x, y) = Value
    End Set

  End Property


End Class
