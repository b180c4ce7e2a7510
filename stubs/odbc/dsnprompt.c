/*
 * Stand-in for the driver manager's "select data source" dialog. unixODBC has no dialog of its own:
 * when SQLDriverConnect gets no DSN=/DRIVER= and may prompt, it loads the plug-in named by the
 * environment variable ODBCINSTUI (lib<name>.so) and calls ODBCDriverConnectPrompt. This one
 * answers with the data source named by the environment variable DSNPROMPT_DSN, as a user picking
 * it from the list would; without the setting it cancels, like closing the dialog.
 * Build: gcc -shared -fPIC -o libdsnprompt.so dsnprompt.c
 */
#include <stdio.h>
#include <stdlib.h>

int ODBCDriverConnectPrompt(void *hwnd, char *dsn, short size)
{
	const char *chosen = getenv("DSNPROMPT_DSN");

	(void)hwnd;
	if (!chosen || !*chosen || !dsn || size <= 0)
		return 0;
	snprintf(dsn, (size_t)size, "DSN=%s", chosen);
	return 1;
}
