# Shared part of the demux and index stand-ins in this folder (DVD2AVI.exe/DGIndex.exe, ProjectX.jar,
# cPVAS.exe, VSRip.exe), written for the DVX project. Sourced by them, not run itself. The work goes to ffmpeg/ffprobe.

# The ffmpeg input for the files given: one file, or the files joined as one MPEG stream (a VOB set).
demux_input() {
    local IFS='|'
    if [ $# -gt 1 ]; then echo "concat:$*"; else echo "$1"; fi
}

# demux_audio INPUT OUTBASE MODE: writes the audio tracks of INPUT beside OUTBASE. MODE all: every track,
# first: the first one, ac3wav: the first AC3 track decoded to WAV; add "delay" to MODE to name the files
# "OUTBASE T01 DELAY 40ms.ac3" (the start against the video in ms), else they are OUTBASE.ac3,
# "OUTBASE-02.mp2", ... LPCM is written as WAV.
demux_audio() {
    local in=$1 out=$2 mode=$3 vstart="" n=0 idx codec type start rest ext name delay
    local -a streams
    mapfile -t streams < <(ffprobe -v error -show_entries stream=index,codec_name,codec_type,start_time -of csv=p=0 "$in")
    for s in "${streams[@]}"; do
        IFS=, read -r idx codec type start rest <<<"$s"
        [ "$type" = video ] && [ -z "$vstart" ] && vstart=$start
    done
    for s in "${streams[@]}"; do
        IFS=, read -r idx codec type start rest <<<"$s"
        [ "$type" = audio ] || continue
        case $codec in
            ac3) ext=ac3 ;; mp1|mp2) ext=mp2 ;; mp3) ext=mp3 ;; dts) ext=dts ;; pcm_*) ext=wav ;; *) continue ;;
        esac
        if [[ $mode == *ac3wav* ]]; then [ "$ext" = ac3 ] || continue; ext=wav; fi
        n=$((n + 1))
        if [[ $mode == *delay* ]]; then
            delay=$(awk -v a="${start:-0}" -v v="${vstart:-0}" 'BEGIN { d = (a - v) * 1000; printf "%d", d < 0 ? d - 0.5 : d + 0.5 }')
            name=$(printf '%s T%02d DELAY %dms.%s' "$out" "$n" "$delay" "$ext")
        elif [ $n = 1 ]; then
            name="$out.$ext"
        else
            name=$(printf '%s-%02d.%s' "$out" "$n" "$ext")
        fi
        if [ "$ext" = wav ]; then
            ffmpeg -nostdin -v error -y -i "$in" -map "0:$idx" -c:a pcm_s16le "$name"
        else
            ffmpeg -nostdin -v error -y -i "$in" -map "0:$idx" -c copy -f "$ext" "$name"
        fi
        [[ $mode == *all* ]] || break
    done
}

# demux_folder EXT -o "output folder" "file" "file" ...: the command line Prepare.Demux builds for ProjectX
# and PVAStrumento. Demuxes the files (one MPEG stream) into the output folder, named after the first
# file: the video as name.EXT, the audio tracks as name.mp2/name.ac3, name-02.ac3, ...
demux_folder() {
    local ext=$1 dir in base out
    shift
    [ "$1" = -o ] && [ $# -ge 3 ] || { echo "usage: $(basename "$0") -o folder files" >&2; return 1; }
    dir=${2%/}
    shift 2
    in=$(demux_input "$@")
    base=$(basename "$1")
    out=$dir/${base%.*}
    ffmpeg -nostdin -v error -y -i "$in" -map 0:v:0 -c copy -f mpeg2video "$out.$ext" || return 1
    demux_audio "$in" "$out" all
}
