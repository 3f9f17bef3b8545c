/* Stand-in for Windows sign-in: advapi32 LogonUserA, DuplicateToken, RevertToSelf and kernel32
 * CloseHandle, as iAdminMMP calls them for a DOMAIN\user login. Mono maps both DLLs to this
 * library (iAdminMMP.dll.config). The accounts are the lines "DOMAIN\user password" of
 * advapi32.accounts beside this library; domain and user match ignoring case, the password exactly.
 * A token is a user id, as Mono's WindowsIdentity takes it: the process's own. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

int LogonUserA(const char *user, const char *domain, const char *password, int type, int provider, intptr_t *token)
{
    Dl_info self;
    char path[4096], account[1024], line[1024], *secret;
    FILE *accounts;
    int found = 0;

    if (!dladdr((void *)LogonUserA, &self))
        return 0;
    snprintf(path, sizeof path, "%s", self.dli_fname);
    strcpy(strrchr(path, '/') + 1, "advapi32.accounts");
    if (!(accounts = fopen(path, "r")))
        return 0;
    snprintf(account, sizeof account, "%s\\%s", domain, user);
    while (!found && fgets(line, sizeof line, accounts)) {
        line[strcspn(line, "\r\n")] = 0;
        if (!(secret = strchr(line, ' ')))
            continue;
        *secret++ = 0;
        found = strcasecmp(line, account) == 0 && strcmp(secret, password) == 0;
    }
    fclose(accounts);
    if (found)
        *token = geteuid();
    return found;
}

int DuplicateToken(intptr_t existing, int level, intptr_t *duplicate)
{
    *duplicate = existing;
    return 1;
}

int RevertToSelf(void)
{
    return seteuid(getuid()) == 0;
}

int CloseHandle(intptr_t handle)
{
    return 1;
}
