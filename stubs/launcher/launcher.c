/*
 * Stand-in for the Windows start of Octopus.exe as a native process named "Octopus". Under
 * "mono Octopus.exe" every program is a process named after the mono binary, so Octopus.exe's check
 * for a copy already running (Process.GetProcessesByName of its own name) finds none. This launcher,
 * built as build/Octopus, runs the Octopus.exe beside it with the Mono runtime linked in (the same
 * driver as the mono command), so the process is named Octopus, as on Windows.
 * Usage: build/Octopus [arguments of Octopus.exe]
 * Mono starts the .exe programs that Octopus.exe starts (ActivationForm.exe, ...) through the
 * runtime it runs in, that is through this launcher with the program as first argument: those are
 * handed on to the mono command.
 */
#include <limits.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

int mono_main(int argc, char *argv[]); /* libmono-2.0: the mono command's driver */

int main(int argc, char *argv[])
{
	size_t largo = argc > 1 ? strlen(argv[1]) : 0;
	if (largo > 4 && strcasecmp(argv[1] + largo - 4, ".exe") == 0 && access(argv[1], R_OK) == 0) {
		argv[0] = "mono";
		execvp("mono", argv);
		perror("Octopus: mono");
		return 1;
	}

	char ruta[PATH_MAX];
	ssize_t n = readlink("/proc/self/exe", ruta, sizeof(ruta) - 5);
	if (n <= 0) {
		perror("Octopus: /proc/self/exe");
		return 1;
	}
	ruta[n] = '\0';
	strcat(ruta, ".exe");

	char **args = calloc(argc + 2, sizeof(char *));
	args[0] = argv[0];
	args[1] = ruta;
	for (int i = 1; i < argc; i++)
		args[i + 1] = argv[i];
	return mono_main(argc + 1, args);
}
