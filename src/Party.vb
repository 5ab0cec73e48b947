''' <summary>
''' Holds five party members and five enemies, and creates every Actor up front so no slot starts
''' empty. chara_state gives one index from 0 to 9 over both sides.
''' </summary>
Public Class Party
  Public member_num, enemy_num As Integer
  Dim party() As Actor = New Actor(4) {}
  Dim enemy() As Actor = New Actor(4) {}
  Default Public Property party_state(ByVal x As Integer) As Actor
    Get
      Return party(x)
    End Get

    Set(ByVal Value As Actor)
      party(x) = Value
    End Set

  End Property

  Sub New()

    Dim m As Integer
    For m = 0 To 4
      party(m) = New Actor
      enemy(m) = New Actor
    Next
  End Sub
  Public Property enemy_state(ByVal x As Integer) As Actor
    Get
      Return enemy(x)
    End Get

    Set(ByVal Value As Actor)
      enemy(x) = Value
    End Set

  End Property
  Public Property chara_state(ByVal x As Integer) As Actor

    Get
      ' Index 7, for example, maps to enemy(2), while indices 0 to 4 go to the party array.
      If x <= 4 Then
        Return party(x)
      Else
        Return enemy(x - 5)
      End If
    End Get


    Set(ByVal Value As Actor)
      If x <= 4 Then
        party(x) = Value
      Else
        enemy(x - 5) = Value
      End If
    End Set

  End Property

End Class
