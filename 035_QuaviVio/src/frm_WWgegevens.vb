' Declares an empty public class, with two namespaces imported into scope.
Imports SelnoDorClasses
Imports SelnoDorDataClasses

Public Class frm_WwGegevens

End Class
