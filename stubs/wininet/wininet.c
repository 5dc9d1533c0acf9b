/* Stand-in di wininet.dll di Windows, che qui non esiste: InternetGetConnectedState risponde
   "connesso" con una connessione LAN (INTERNET_CONNECTION_LAN | INTERNET_RAS_INSTALLED = 18).
   Compilato dal progetto del programma in libwininet.so; App.config lo indica con un dllmap. */
int InternetGetConnectedState(int *flags, int reserved)
{
    if (flags)
        *flags = 18;
    return 1;
}
