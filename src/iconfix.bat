@echo off
rem Makes the picture in current.fxe.bmp a 32x32 GP32 icon in the palette gpstd.act.
PVW32Con.exe current.fxe.bmp current.fxe.bmp gpstd.act
