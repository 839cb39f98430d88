#!/bin/sh
# Makes the blank placeholder images of WELLETIX (ImageMagick), named as the code loads them: the .vbproj embeds
# each file here as WELLETIX.<name>; Forms/ holds the ones the form .resx files point at.
cd "$(dirname "$0")"
for n in RefPlus RefMinus ErrInf Date snclose linkMeDup AutoTick resize VerTick UnLinkedNoDup SupersededNew \
         S_Munibond M_Munibond Help2; do convert -size 16x16 xc:white $n.gif; done
for n in PartialPage_O del1 dualscreen firstpg inc lastpg multiple_monitors nextpg prevpg redu rot180 rot270 rot90 \
         save screen MuniBondApply; do convert -size 24x24 xc:white $n.gif; done
convert -size 50x24 xc:white submitnew.gif
convert -size 2x24 xc:silver sepbar.gif
convert -size 16x16 xc:white DropDown.jpg
convert -size 16x16 xc:white clock.jpg
convert -size 16x16 xc:white save.ico
mkdir -p Forms
convert -size 16x16 xc:white Forms/blank.ico
convert -size 100x23 xc:white Forms/loading.gif
