''' <summary>
''' Names the action a URL requests; undefined (0) is the default.
''' </summary>
Public Enum URLAction
    undefined
    view
    create
    update
    delete
    list
End Enum
