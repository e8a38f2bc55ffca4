' Types serialize themselves through an Archive; ArchiveOp tells load (0) from store (1).
Namespace ArchiveSerialization

    Public Interface IArchiveSerialization

        Sub Serialize(ByVal ar As Archive)

    End Interface

    Public Enum ArchiveOp
        load = 0
        store
    End Enum

End Namespace
