''' <summary>
''' Applies a party member's attack to any actor: damage is Strong minus Defend, at least 1, and HP
''' stops at 0.
''' </summary>
Public Class Party_Action
  Dim partys As New Party
  Dim damage As Integer

  Public Sub New(ByVal party As Party)
    partys = party

  End Sub
  Public Sub Attack(ByVal x As Integer, ByVal y As Integer)

    ' x selects a party member only; y uses the combined 0 to 9 index.
    damage = partys.party_state(x).Strong - partys.chara_state(y).Defend

    If damage <= 0 Then damage = 1

    partys.chara_state(y).HP -= damage

    If partys.chara_state(y).HP < 0 Then partys.chara_state(y).HP = 0

  End Sub
End Class
