' Stand-in note: Aldenor.IO.SwFileInfo (file name, size, date) belongs to the Aldenor.IO stand-in.
' This empty part only names the class so the download server builds before that lands; the
' download server fills its members late-bound.
Namespace Aldenor.IO

    Partial Public Class SwFileInfo
    End Class

End Namespace
