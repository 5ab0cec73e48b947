''' <summary>
''' Carries out a chosen menu command: 1 passes the turn and lets enemies act until a party member
''' is up, and 2 opens attack selection.
''' </summary>
Public Class Command_table
  Dim partys As New Party 'partysはpartyを複製
  Public command_o As Boolean
  Dim drawings As New Drawing(partys)
  Dim TT As New Turn_Table
  Dim get_keys As New Get_Key
  Public attack_select_on As Boolean
  Dim battles As New Battle(partys, drawings, TT)

  Sub New(ByVal party As Party, ByVal t As Turn_Table, ByVal drawing As Drawing, ByVal battle As Battle)
    partys = party
    drawings = drawing
    battles = battle
    TT = t
  End Sub
  Sub command_select(ByVal a As Integer)

    If a = 1 Then
      battles.turn_WHO()
      While Not battles.party_turn_on
        battles.enemy_battle_action()
        battles.turn_WHO()
      End While
      TT.enemy_battle_on = False
      TT.battle_on = True
    ElseIf a = 2 Then
      attack_select_on = True
    End If

    ' Any other value leaves the menu open and changes nothing.
    If a >= 1 And a <= 2 Then TT.comm_on = False

  End Sub

End Class
