''' <summary>
''' Defines permissions as distinct powers of two, 1 through 4096, so values can be combined with
''' Or. The last six names alias earlier values, so DocumentAdded equals querymanagement (64).
''' </summary>
Public Enum Authorization
    view = 1
    edit = 2
    add = 4
    delete = 8
    rename = 16
    multiedit = 32
    querymanagement = 64
    shortcut = 128
    viewdocuments = 256
    editdocuments = 512
    addDocuments = 1024
    deleteDocuments = 2048
    exportData = 4096
    Viewed = view
    Changed = edit
    Added = add
    Deleted = delete
    DocumentAdded = querymanagement
    Classified = viewdocuments
End Enum
