''' <summary>
''' Holds one board tile's occupancy, reach mark and occupant index.
''' </summary>
Public Class Battle_Tip
  Public actor_on As Boolean
  Public actor_move_enable As Boolean
  Public actor_act As Boolean
  Public chara_number As Integer
End Class
