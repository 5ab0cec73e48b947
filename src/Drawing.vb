Public Class Drawing

  Dim tipstate(15, 15) As Battle_Tip '数字は仮定数必要によって書き換え
  Dim partys As New Party

  Public Sub New(ByVal party As Party)
    partys = party

    Dim x, y As Integer

    ' Indices 0 to 15 make 16 by 16 squares, each filled here so reads never start as Nothing.
    For x = 0 To 15
      For y = 0 To 15
        tipstate(x, y) = New Battle_Tip
      Next
    Next

  End Sub

  Public Sub battle_drawing()


  End Sub
  Default Public Property [Tip_State](ByVal x As Integer, ByVal y As Integer) As Battle_Tip

    Get
      Return tipstate(x, y)
    End Get

    Set(ByVal Value As Battle_Tip)
      tipstate(x, y) = Value
    End Set

  End Property


End Class
