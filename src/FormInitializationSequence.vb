' Declares a public class whose body defines no members or behaviour.
Option Strict Off
Option Explicit On

Public Class FormInitializationSequence

End Class
