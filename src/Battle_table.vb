''' <summary>
''' Runs enemy turns until a party member is due, then turns the battle view on and the command menu
''' off.
''' </summary>
Public Class Battle_table

  Dim partys As New Party
  Dim drawings As New Drawing(partys)
  Dim TT As New Turn_Table
  Dim battles As New Battle(partys, drawings, TT)
  Dim commands As New Command_table(partys, TT, drawings, battles)

  Public Sub New(ByVal party As Party, ByVal drawing As Drawing, ByVal battle As Battle, ByVal t As Turn_Table)
    partys = party
    drawings = drawing
    battles = battle
    TT = t

  End Sub

  Public Sub battle_table()

    If Not battles.party_turn_on Then
      ' turn_WHO also sets party_turn_on once a side is wiped out, which ends this loop.
      While Not battles.party_turn_on
        battles.enemy_battle_action()
        battles.turn_WHO()
      End While
      TT.battle_on = True
      TT.comm_on = False
    End If
  End Sub
  Public Sub time_table()


  End Sub


End Class
