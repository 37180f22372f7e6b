#!/bin/bash
# Starts DVX under Mono (README: "Start"). Builds it first when needed. Arguments go to DVX.exe.
cd "$(dirname "$0")"
HERE=$(pwd)
BIN=DVX/src/bin/Debug/net48
# Only the files the build uses count: DVX writes into stubs/programs (cdrdao's scanbus files).
SRC="DVX/src VBLib/src stubs/ICSharpCode.TextEditor stubs/DockingSuite stubs/DirectShow stubs/native"
if [ ! -f $BIN/DVX.exe ] || [ -n "$(find $SRC -newer $BIN/DVX.exe -type f -not -path '*/bin/*' -not -path '*/obj/*' | head -1)" ]; then
  dotnet build DVX.sln -nologo -v q -clp:ErrorsOnly >&2 || exit 1
  # A build that compiled nothing new leaves DVX.exe as it was: its time marks the last build.
  touch $BIN/DVX.exe
fi
export LANG=C.UTF-8 MONO_IOMAP=all
export PATH="$HERE/stubs/bin:$PATH"
# The Video for Windows codecs the msvfw32 stand-in reports as installed (the encoder stand-in has both).
export DVX_VFW_CODECS="${DVX_VFW_CODECS-XVID DIVX}"
exec mono "$HERE/$BIN/DVX.exe" "$@"
