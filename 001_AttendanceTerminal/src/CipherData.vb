''' <summary>
''' Groups a key, an initialisation vector and a data payload, all as byte arrays.
''' </summary>
Friend Class CipherData
	Public Property Key As Byte()
	Public Property IV As Byte()
	Public Property Data As Byte()
End Class
