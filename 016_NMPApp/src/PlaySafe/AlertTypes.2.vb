Namespace PlaySafe

End Namespace
