''' <summary>
''' Stores three flags, for battle view, command menu and enemy phase, on one object that is passed
''' to Battle, Battle_table and Command_table; it is separate from Battle's own battle_on field.
''' </summary>
Public Class Turn_Table
Private battleon As Boolean
Private con As Boolean
Private enemyon As Boolean


Public Property enemy_battle_on() As Boolean
  Get
    Return enemyon
  End Get

  Set(ByVal Value As Boolean)
    enemyon = Value
  End Set

End Property

Public Property battle_on() As Boolean
    Get
                Return battleon
    End Get

    Set(ByVal Value As Boolean)
                battleon = Value
    End Set

  End Property

  Public Property comm_on() As Boolean
    Get
      Return con
    End Get

    Set(ByVal Value As Boolean)
      con = Value
    End Set

  End Property

End Class
