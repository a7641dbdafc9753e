#!/usr/bin/env bash
# Stand-in for the updater program that Check Updates starts (SmartUpdaterPath in the settings
# file). The real updater is another program; this one only records that it was started.
echo "$(date '+%Y-%m-%d %H:%M:%S') SmartUpdater started" >> "${SMART_UPDATER_LOG:-$(dirname "$0")/SmartUpdater.log}"
