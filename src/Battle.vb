Public Class Battle
  Dim turn_kettei As Boolean
  Dim sp_count_OK_sub(5) As Boolean
  Dim sp_count_OK As Boolean
  Dim sp_count(5) As Integer
  Dim partys As Party
  Dim drawings As Drawing
  Dim chara(9) As Actor
  Public turn_chara As Integer
  Dim click_x, click_y As Integer
  Public party_turn_on As Boolean
  Public test As Integer
  Dim rr As Random
  Dim battle_on As Boolean
  Dim TT As Turn_Table


  Public Function active_area_OK(ByVal x As Integer, ByVal y As Integer) As Boolean

    Dim x_ As Integer = 0
    Dim y_ As Integer = 0
    'まずはながさを出す
    x_ = Math.Abs(x - chara(turn_chara).p_x)

    y_ = Math.Abs(y - chara(turn_chara).p_y)

    ' Reach counts grid steps without diagonals: from (2,3) to (4,4) costs 2+1=3, so move 3
    ' reaches it.
    If (x_ + y_) <= chara(turn_chara).move Then
      Return True
    Else
      Return False
    End If

  End Function


End Class
