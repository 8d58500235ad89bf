''' <summary>
''' The wait message, shown while the drives are checked; its caller closes it.
''' </summary>
Public Class Form2メッセージ
    Inherits Formメッセージ

End Class
