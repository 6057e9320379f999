''' <summary>
''' Selects which key and IV pair SetEncryptionPassword assigns before a file is encrypted or
''' decrypted.
''' </summary>
Public Enum EncryptionPasswordsOptions
    Categories
    IDX
    Licence
End Enum
