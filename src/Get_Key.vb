''' <summary>
''' Holds a pair of coordinates and a mode flag, also exposed through get_key_Mod.
''' </summary>
Public Class Get_Key

   Public getx, gety As Integer
   Public get_key_mode As Boolean

   Public Property get_key_Mod() As Boolean
      Get
         Return get_key_mode
      End Get
      Set(ByVal Value As Boolean)
         get_key_mode = Value
      End Set
   End Property

End Class
