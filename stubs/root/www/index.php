<?php
// Stand-in for the bundled web application's front page.
echo "OutputTime Server is running.\n";
