Imports System.IO

Namespace App.Singletons
''' <summary>
''' Reads little-endian Int32 and Single values at a byte offset of the embedded binary resource
''' ResourceBlob.bin: the forms' layout values (sizes, positions, enum values, flags, counts,
''' indices) and a few start-up values, laid out afresh for this build in the binary file
''' App/Singletons/ResourceBlob.bin (zero where no value is read).
''' </summary>
Friend Module ResourceBlob
    Private ReadOnly mData As Byte() = Load()

    Private Function Load() As Byte()
        Using stream As Stream = GetType(ResourceBlob).Assembly.GetManifestResourceStream("ResourceBlob.bin"), buffer As New MemoryStream()
            stream.CopyTo(buffer)
            Return buffer.ToArray()
        End Using
    End Function

    Function ReadInt32(ByVal offset As Integer) As Integer
        Return BitConverter.ToInt32(mData, offset)
    End Function

    Function ReadSingle(ByVal offset As Integer) As Single
        Return BitConverter.ToSingle(mData, offset)
    End Function
End Module
End Namespace
