@echo off
rem Deletes the temporary files that a job leaves in the program's folder.
del current.fxe current.fxe.* finished.fxe b2fxec.bat
