/* Stand-in for Novell's client library calwin32 (NWCallsInit), which is not to be had here.
 * NetWareServer (Server_CheckClientInstall) and the console's Novell user choice (IM_Auth)
 * only call NWCallsInit to see that the client is installed; 0 is its success code. */
int NWCallsInit(unsigned char reserved1, unsigned char reserved2)
{
    return 0;
}
