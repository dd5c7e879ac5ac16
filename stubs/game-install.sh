#!/bin/sh
# Stand-in for the game's install, which is not on this machine: lays a placeholder original
# bloodgulch.map for both editions (Trial and PC) in the given folder (default: the current one).
# Under Mono each of Form1's Windows paths is one file name in the working folder, so these are
# the exact names it reads. No backup folder is made: the program makes and removes that itself.
cd "${1:-.}" || exit 1
for game in "Halo Trial" "Halo"; do
    printf 'placeholder original map of %s\n' "$game" > "C:\\Program Files\\Microsoft Games\\$game\\maps\\bloodgulch.map"
done
