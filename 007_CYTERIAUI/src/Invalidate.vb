''' <summary>
''' Delegate type for any parameterless Sub, so callers can pass a callback that takes no arguments
''' and returns nothing.
''' </summary>
Public Delegate Sub Invalidate()
