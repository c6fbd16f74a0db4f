@echo off
rem Extracts current.fxe: the program to current.fxe.raw, its icon to current.fxe.bmp,
rem title and author to current.fxe.txt. Go builds from current.fxe.gxb.
unfxe.exe current.fxe
copy current.fxe.raw current.fxe.gxb
