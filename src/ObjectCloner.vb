' Deep-copies an object graph by serialising it with BinaryFormatter into a memory stream and
' reading it back; every object in the graph must be serializable.
Option Strict On
Option Explicit On

Imports System.IO


Module ObjectCloner

    ' Deep copy
    Friend Function DeepCopy(ByVal iSourceObject As Object) As Object
        Dim objFormatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        Dim objMemoryStream As MemoryStream = New MemoryStream()
        Try
            'オブジェクトのシリアル化
            objFormatter.Serialize(objMemoryStream, iSourceObject)
            'ストリームの位置を先頭に戻す
            objMemoryStream.Position = 0
            'オブジェクトの逆シリアル化
            Return objFormatter.Deserialize(objMemoryStream)
        Finally
            ' The stream is closed even when serialising or deserialising throws.
            objMemoryStream.Close()
        End Try
    End Function
End Module
