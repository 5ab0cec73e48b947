''' <summary>
''' Holds one combatant's stats, turn score, reach and board position.
''' </summary>
Public Class Actor
Public HP, M_HP, Speed, Strong, Defend, turn_p, move, p_x, p_y As Integer
Public exists As Boolean '生存
End Class
